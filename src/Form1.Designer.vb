Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ModificaPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingolaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GlobaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmministratoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaPasswordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaPercorsoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpostazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaElencoPersonaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FotoConWebcamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DimensioniMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpronteDigitaliOpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiuntaTimbraturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsciteAutomaticheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LettoreSmartCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AzionamentoDispositivoElettricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneDisplayLCDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BloccoOrariDiIngressoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserimentoAssenzeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LetturaQRCodeTramiteWebcamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupAutomaticoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneOspiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScadenzeEAvvisiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneCaricatoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertEGestioneTurniVariabiliToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertPresentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MailRiepilogoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimbraturaConSelezioneNominativoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LettoreNFCUFRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlertCommesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneCreditiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiCriptatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RicreaTimbratureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneCommesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvioDatiInOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreazioneNuovoCorsoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PCNetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlloConnessioneDBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiornamentoManualeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsportazioneDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorsiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaTurniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.cboVideoSource = New System.Windows.Forms.ComboBox()
        Me.VideoSourcePlayer1 = New AForge.Controls.VideoSourcePlayer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer9 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Timer12 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Timer13 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer14 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer15 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer16 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer17 = New System.Windows.Forms.Timer(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Timer18 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer19 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer20 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer21 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer22 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer23 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGiorno = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Timer24 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer25 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Timer26 = New System.Windows.Forms.Timer(Me.components)
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Timer27 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer28 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.Timer29 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer30 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer31 = New System.Windows.Forms.Timer(Me.components)
        Me.Button18 = New System.Windows.Forms.Button()
        Me.TimerGardenia = New System.Windows.Forms.Timer(Me.components)
        Me.Timer32 = New System.Windows.Forms.Timer(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Timer33 = New System.Windows.Forms.Timer(Me.components)
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Timer34 = New System.Windows.Forms.Timer(Me.components)
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Timer35 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer36 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer37 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer38 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCaserma = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCasermaClient = New System.Windows.Forms.Timer(Me.components)
        Me.Timer39 = New System.Windows.Forms.Timer(Me.components)
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Timer40 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer41 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer42 = New System.Windows.Forms.Timer(Me.components)
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Timer43 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer44 = New System.Windows.Forms.Timer(Me.components)
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Timer45 = New System.Windows.Forms.Timer(Me.components)
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Timer46 = New System.Windows.Forms.Timer(Me.components)
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Timer47 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer48 = New System.Windows.Forms.Timer(Me.components)
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Timer49 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer50 = New System.Windows.Forms.Timer(Me.components)
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Timer51 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPresentiInTempoReale = New System.Windows.Forms.Timer(Me.components)
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button202 = New System.Windows.Forms.Button()
        Me.TimerTelvivik = New System.Windows.Forms.Timer(Me.components)
        Me.Timer52 = New System.Windows.Forms.Timer(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Timer53 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer54 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer55 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer56 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer57 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Timer58 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer59 = New System.Windows.Forms.Timer(Me.components)
        Me.Button37 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.TextBox1.ForeColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(269, 13)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(152, 29)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label1.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Digitare codice personale"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(12, 341)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(284, 73)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "00.00.00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.Label3.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label3.Location = New System.Drawing.Point(60, 425)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 29)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Label3 sfsdfsdfsdfdsfssfsdf"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModificaPasswordToolStripMenuItem, Me.RegistrazioneToolStripMenuItem, Me.AmministratoreToolStripMenuItem, Me.DatiCriptatiToolStripMenuItem, Me.TurniToolStripMenuItem, Me.GestioneCommesseToolStripMenuItem, Me.ToolStripMenuItem1, Me.Menu2, Me.InvioDatiInOutToolStripMenuItem, Me.CreazioneNuovoCorsoToolStripMenuItem, Me.PCNetToolStripMenuItem, Me.EsportazioneDatiToolStripMenuItem, Me.CorsiToolStripMenuItem, Me.GuidaToolStripMenuItem, Me.ImportaTurniToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1614, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ModificaPasswordToolStripMenuItem
        '
        Me.ModificaPasswordToolStripMenuItem.Name = "ModificaPasswordToolStripMenuItem"
        Me.ModificaPasswordToolStripMenuItem.Size = New System.Drawing.Size(154, 20)
        Me.ModificaPasswordToolStripMenuItem.Text = "Modifica Password Uscita"
        '
        'RegistrazioneToolStripMenuItem
        '
        Me.RegistrazioneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SingolaToolStripMenuItem, Me.GlobaleToolStripMenuItem})
        Me.RegistrazioneToolStripMenuItem.Name = "RegistrazioneToolStripMenuItem"
        Me.RegistrazioneToolStripMenuItem.Size = New System.Drawing.Size(89, 20)
        Me.RegistrazioneToolStripMenuItem.Text = "Registrazione"
        '
        'SingolaToolStripMenuItem
        '
        Me.SingolaToolStripMenuItem.Name = "SingolaToolStripMenuItem"
        Me.SingolaToolStripMenuItem.Size = New System.Drawing.Size(371, 22)
        Me.SingolaToolStripMenuItem.Text = "Singola"
        Me.SingolaToolStripMenuItem.Visible = False
        '
        'GlobaleToolStripMenuItem
        '
        Me.GlobaleToolStripMenuItem.Name = "GlobaleToolStripMenuItem"
        Me.GlobaleToolStripMenuItem.Size = New System.Drawing.Size(371, 22)
        Me.GlobaleToolStripMenuItem.Text = "Globale(Per chi acquista il pacchetto ""Licenze Illimitate"")"
        Me.GlobaleToolStripMenuItem.Visible = False
        '
        'AmministratoreToolStripMenuItem
        '
        Me.AmministratoreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModificaPasswordToolStripMenuItem1, Me.ModificaPercorsoToolStripMenuItem, Me.ImpostazioniToolStripMenuItem, Me.ModificaElencoPersonaleToolStripMenuItem, Me.FotoConWebcamToolStripMenuItem, Me.DimensioniMonitorToolStripMenuItem, Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem, Me.ImpronteDigitaliOpzioniToolStripMenuItem, Me.AggiuntaTimbraturaToolStripMenuItem, Me.UsciteAutomaticheToolStripMenuItem, Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem, Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem, Me.LettoreSmartCardToolStripMenuItem, Me.AzionamentoDispositivoElettricoToolStripMenuItem, Me.GestioneDisplayLCDToolStripMenuItem, Me.BloccoOrariDiIngressoToolStripMenuItem, Me.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem, Me.InserimentoAssenzeToolStripMenuItem, Me.LetturaQRCodeTramiteWebcamToolStripMenuItem, Me.BackupAutomaticoToolStripMenuItem, Me.GestioneOspiteToolStripMenuItem, Me.ScadenzeEAvvisiToolStripMenuItem, Me.GestioneCaricatoreToolStripMenuItem, Me.AlertToolStripMenuItem, Me.MailRiepilogoToolStripMenuItem, Me.TimbraturaConSelezioneNominativoToolStripMenuItem, Me.LettoreNFCUFRToolStripMenuItem, Me.AlertCommesseToolStripMenuItem, Me.GestioneCreditiToolStripMenuItem})
        Me.AmministratoreToolStripMenuItem.Name = "AmministratoreToolStripMenuItem"
        Me.AmministratoreToolStripMenuItem.Size = New System.Drawing.Size(102, 20)
        Me.AmministratoreToolStripMenuItem.Text = "Amministratore"
        '
        'ModificaPasswordToolStripMenuItem1
        '
        Me.ModificaPasswordToolStripMenuItem1.Name = "ModificaPasswordToolStripMenuItem1"
        Me.ModificaPasswordToolStripMenuItem1.Size = New System.Drawing.Size(380, 22)
        Me.ModificaPasswordToolStripMenuItem1.Text = "Modifica Password Amministratore"
        '
        'ModificaPercorsoToolStripMenuItem
        '
        Me.ModificaPercorsoToolStripMenuItem.Name = "ModificaPercorsoToolStripMenuItem"
        Me.ModificaPercorsoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ModificaPercorsoToolStripMenuItem.Text = "Modifica Percorso timbrature"
        '
        'ImpostazioniToolStripMenuItem
        '
        Me.ImpostazioniToolStripMenuItem.Name = "ImpostazioniToolStripMenuItem"
        Me.ImpostazioniToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ImpostazioniToolStripMenuItem.Text = "Impostazioni"
        '
        'ModificaElencoPersonaleToolStripMenuItem
        '
        Me.ModificaElencoPersonaleToolStripMenuItem.Name = "ModificaElencoPersonaleToolStripMenuItem"
        Me.ModificaElencoPersonaleToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ModificaElencoPersonaleToolStripMenuItem.Text = "Modifica Elenco Personale"
        '
        'FotoConWebcamToolStripMenuItem
        '
        Me.FotoConWebcamToolStripMenuItem.Name = "FotoConWebcamToolStripMenuItem"
        Me.FotoConWebcamToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.FotoConWebcamToolStripMenuItem.Text = "Foto con webcam"
        '
        'DimensioniMonitorToolStripMenuItem
        '
        Me.DimensioniMonitorToolStripMenuItem.Name = "DimensioniMonitorToolStripMenuItem"
        Me.DimensioniMonitorToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.DimensioniMonitorToolStripMenuItem.Text = "Dimensioni Monitor"
        '
        'ImpronteDigitaliMemorizzazioneToolStripMenuItem
        '
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Name = "ImpronteDigitaliMemorizzazioneToolStripMenuItem"
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Text = "Impronte digitali - memorizzazione"
        '
        'ImpronteDigitaliOpzioniToolStripMenuItem
        '
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Name = "ImpronteDigitaliOpzioniToolStripMenuItem"
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Text = "Impronte digitali - Opzioni"
        '
        'AggiuntaTimbraturaToolStripMenuItem
        '
        Me.AggiuntaTimbraturaToolStripMenuItem.Name = "AggiuntaTimbraturaToolStripMenuItem"
        Me.AggiuntaTimbraturaToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.AggiuntaTimbraturaToolStripMenuItem.Text = "Aggiunta timbratura"
        '
        'UsciteAutomaticheToolStripMenuItem
        '
        Me.UsciteAutomaticheToolStripMenuItem.Name = "UsciteAutomaticheToolStripMenuItem"
        Me.UsciteAutomaticheToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.UsciteAutomaticheToolStripMenuItem.Text = "Uscite Automatiche/Pausa automatica"
        '
        'TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem
        '
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Name = "TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem"
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Text = "Timbrature odierne(Per utenti InOut multisede)"
        '
        'GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem
        '
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Name = "GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem"
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Text = "Gestione limite timbrature(per associazioni, palestre, ecc..)"
        '
        'LettoreSmartCardToolStripMenuItem
        '
        Me.LettoreSmartCardToolStripMenuItem.Name = "LettoreSmartCardToolStripMenuItem"
        Me.LettoreSmartCardToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.LettoreSmartCardToolStripMenuItem.Text = "Lettore SmartCard "
        '
        'AzionamentoDispositivoElettricoToolStripMenuItem
        '
        Me.AzionamentoDispositivoElettricoToolStripMenuItem.Name = "AzionamentoDispositivoElettricoToolStripMenuItem"
        Me.AzionamentoDispositivoElettricoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.AzionamentoDispositivoElettricoToolStripMenuItem.Text = "Azionamento dispositivo elettrico"
        '
        'GestioneDisplayLCDToolStripMenuItem
        '
        Me.GestioneDisplayLCDToolStripMenuItem.Name = "GestioneDisplayLCDToolStripMenuItem"
        Me.GestioneDisplayLCDToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.GestioneDisplayLCDToolStripMenuItem.Text = "Lettore NFC/Relè/Gestione display LCD"
        '
        'BloccoOrariDiIngressoToolStripMenuItem
        '
        Me.BloccoOrariDiIngressoToolStripMenuItem.Name = "BloccoOrariDiIngressoToolStripMenuItem"
        Me.BloccoOrariDiIngressoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.BloccoOrariDiIngressoToolStripMenuItem.Text = "Blocco orari di timbratura"
        '
        'OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem
        '
        Me.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem.Name = "OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem"
        Me.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem.Text = "Orari di timbratura consentiti(Prenotati)"
        '
        'InserimentoAssenzeToolStripMenuItem
        '
        Me.InserimentoAssenzeToolStripMenuItem.Name = "InserimentoAssenzeToolStripMenuItem"
        Me.InserimentoAssenzeToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.InserimentoAssenzeToolStripMenuItem.Text = "Inserimento Assenze"
        '
        'LetturaQRCodeTramiteWebcamToolStripMenuItem
        '
        Me.LetturaQRCodeTramiteWebcamToolStripMenuItem.Name = "LetturaQRCodeTramiteWebcamToolStripMenuItem"
        Me.LetturaQRCodeTramiteWebcamToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.LetturaQRCodeTramiteWebcamToolStripMenuItem.Text = "Lettura QR code tramite webcam"
        '
        'BackupAutomaticoToolStripMenuItem
        '
        Me.BackupAutomaticoToolStripMenuItem.Name = "BackupAutomaticoToolStripMenuItem"
        Me.BackupAutomaticoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.BackupAutomaticoToolStripMenuItem.Text = "Backup Automatico"
        '
        'GestioneOspiteToolStripMenuItem
        '
        Me.GestioneOspiteToolStripMenuItem.Name = "GestioneOspiteToolStripMenuItem"
        Me.GestioneOspiteToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.GestioneOspiteToolStripMenuItem.Text = "Gestione Aggiunta nominativi 'al volo'"
        '
        'ScadenzeEAvvisiToolStripMenuItem
        '
        Me.ScadenzeEAvvisiToolStripMenuItem.Name = "ScadenzeEAvvisiToolStripMenuItem"
        Me.ScadenzeEAvvisiToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.ScadenzeEAvvisiToolStripMenuItem.Text = "Scadenze varie e relativi avvisi"
        '
        'GestioneCaricatoreToolStripMenuItem
        '
        Me.GestioneCaricatoreToolStripMenuItem.Name = "GestioneCaricatoreToolStripMenuItem"
        Me.GestioneCaricatoreToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.GestioneCaricatoreToolStripMenuItem.Text = "Gestione caricatore"
        '
        'AlertToolStripMenuItem
        '
        Me.AlertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlertEGestioneTurniVariabiliToolStripMenuItem1, Me.AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem, Me.AlertPresentiToolStripMenuItem})
        Me.AlertToolStripMenuItem.Name = "AlertToolStripMenuItem"
        Me.AlertToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.AlertToolStripMenuItem.Text = "Alert"
        '
        'AlertEGestioneTurniVariabiliToolStripMenuItem1
        '
        Me.AlertEGestioneTurniVariabiliToolStripMenuItem1.Name = "AlertEGestioneTurniVariabiliToolStripMenuItem1"
        Me.AlertEGestioneTurniVariabiliToolStripMenuItem1.Size = New System.Drawing.Size(411, 22)
        Me.AlertEGestioneTurniVariabiliToolStripMenuItem1.Text = "Alert e gestione turni variabili"
        '
        'AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem
        '
        Me.AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem.Name = "AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem"
        Me.AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem.Size = New System.Drawing.Size(411, 22)
        Me.AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem.Text = "Alert/Messaggi di entrata in ritardo o uscita in anticipo orari fissi"
        '
        'AlertPresentiToolStripMenuItem
        '
        Me.AlertPresentiToolStripMenuItem.Name = "AlertPresentiToolStripMenuItem"
        Me.AlertPresentiToolStripMenuItem.Size = New System.Drawing.Size(411, 22)
        Me.AlertPresentiToolStripMenuItem.Text = "Alert Presenti"
        '
        'MailRiepilogoToolStripMenuItem
        '
        Me.MailRiepilogoToolStripMenuItem.Name = "MailRiepilogoToolStripMenuItem"
        Me.MailRiepilogoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.MailRiepilogoToolStripMenuItem.Text = "Mail riepilogo"
        '
        'TimbraturaConSelezioneNominativoToolStripMenuItem
        '
        Me.TimbraturaConSelezioneNominativoToolStripMenuItem.Name = "TimbraturaConSelezioneNominativoToolStripMenuItem"
        Me.TimbraturaConSelezioneNominativoToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.TimbraturaConSelezioneNominativoToolStripMenuItem.Text = "Timbratura con Selezione Nominativo"
        '
        'LettoreNFCUFRToolStripMenuItem
        '
        Me.LettoreNFCUFRToolStripMenuItem.Name = "LettoreNFCUFRToolStripMenuItem"
        Me.LettoreNFCUFRToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.LettoreNFCUFRToolStripMenuItem.Text = "Lettore NFC UFR"
        '
        'AlertCommesseToolStripMenuItem
        '
        Me.AlertCommesseToolStripMenuItem.Name = "AlertCommesseToolStripMenuItem"
        Me.AlertCommesseToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.AlertCommesseToolStripMenuItem.Text = "Alert Commesse"
        Me.AlertCommesseToolStripMenuItem.Visible = False
        '
        'GestioneCreditiToolStripMenuItem
        '
        Me.GestioneCreditiToolStripMenuItem.Name = "GestioneCreditiToolStripMenuItem"
        Me.GestioneCreditiToolStripMenuItem.Size = New System.Drawing.Size(380, 22)
        Me.GestioneCreditiToolStripMenuItem.Text = "Gestione Crediti"
        '
        'DatiCriptatiToolStripMenuItem
        '
        Me.DatiCriptatiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RicreaTimbratureToolStripMenuItem})
        Me.DatiCriptatiToolStripMenuItem.Name = "DatiCriptatiToolStripMenuItem"
        Me.DatiCriptatiToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.DatiCriptatiToolStripMenuItem.Text = "Dati Criptati"
        '
        'RicreaTimbratureToolStripMenuItem
        '
        Me.RicreaTimbratureToolStripMenuItem.Name = "RicreaTimbratureToolStripMenuItem"
        Me.RicreaTimbratureToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.RicreaTimbratureToolStripMenuItem.Text = "Ricrea Timbrature"
        '
        'TurniToolStripMenuItem
        '
        Me.TurniToolStripMenuItem.Name = "TurniToolStripMenuItem"
        Me.TurniToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.TurniToolStripMenuItem.Text = "Turni"
        '
        'GestioneCommesseToolStripMenuItem
        '
        Me.GestioneCommesseToolStripMenuItem.Name = "GestioneCommesseToolStripMenuItem"
        Me.GestioneCommesseToolStripMenuItem.Size = New System.Drawing.Size(107, 20)
        Me.GestioneCommesseToolStripMenuItem.Text = "Gest. Commesse"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(86, 20)
        Me.ToolStripMenuItem1.Text = "Informazioni"
        '
        'Menu2
        '
        Me.Menu2.Name = "Menu2"
        Me.Menu2.Size = New System.Drawing.Size(143, 20)
        Me.Menu2.Text = "Percorso file alternativo"
        '
        'InvioDatiInOutToolStripMenuItem
        '
        Me.InvioDatiInOutToolStripMenuItem.Name = "InvioDatiInOutToolStripMenuItem"
        Me.InvioDatiInOutToolStripMenuItem.Size = New System.Drawing.Size(101, 20)
        Me.InvioDatiInOutToolStripMenuItem.Text = "Invio dati InOut"
        '
        'CreazioneNuovoCorsoToolStripMenuItem
        '
        Me.CreazioneNuovoCorsoToolStripMenuItem.Name = "CreazioneNuovoCorsoToolStripMenuItem"
        Me.CreazioneNuovoCorsoToolStripMenuItem.Size = New System.Drawing.Size(144, 20)
        Me.CreazioneNuovoCorsoToolStripMenuItem.Text = "Creazione Nuovo Corso"
        '
        'PCNetToolStripMenuItem
        '
        Me.PCNetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ControlloConnessioneDBToolStripMenuItem, Me.AggiornamentoManualeToolStripMenuItem})
        Me.PCNetToolStripMenuItem.Name = "PCNetToolStripMenuItem"
        Me.PCNetToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.PCNetToolStripMenuItem.Text = "PC-Net"
        Me.PCNetToolStripMenuItem.Visible = False
        '
        'ControlloConnessioneDBToolStripMenuItem
        '
        Me.ControlloConnessioneDBToolStripMenuItem.Name = "ControlloConnessioneDBToolStripMenuItem"
        Me.ControlloConnessioneDBToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ControlloConnessioneDBToolStripMenuItem.Text = "Controllo connessione DB"
        '
        'AggiornamentoManualeToolStripMenuItem
        '
        Me.AggiornamentoManualeToolStripMenuItem.Name = "AggiornamentoManualeToolStripMenuItem"
        Me.AggiornamentoManualeToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AggiornamentoManualeToolStripMenuItem.Text = "Aggiornamento Manuale"
        '
        'EsportazioneDatiToolStripMenuItem
        '
        Me.EsportazioneDatiToolStripMenuItem.Name = "EsportazioneDatiToolStripMenuItem"
        Me.EsportazioneDatiToolStripMenuItem.Size = New System.Drawing.Size(109, 20)
        Me.EsportazioneDatiToolStripMenuItem.Text = "Esportazione dati"
        Me.EsportazioneDatiToolStripMenuItem.Visible = False
        '
        'CorsiToolStripMenuItem
        '
        Me.CorsiToolStripMenuItem.Name = "CorsiToolStripMenuItem"
        Me.CorsiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.CorsiToolStripMenuItem.Text = "Corsi"
        Me.CorsiToolStripMenuItem.Visible = False
        '
        'GuidaToolStripMenuItem
        '
        Me.GuidaToolStripMenuItem.Name = "GuidaToolStripMenuItem"
        Me.GuidaToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.GuidaToolStripMenuItem.Text = "Guida"
        '
        'ImportaTurniToolStripMenuItem
        '
        Me.ImportaTurniToolStripMenuItem.Name = "ImportaTurniToolStripMenuItem"
        Me.ImportaTurniToolStripMenuItem.Size = New System.Drawing.Size(91, 20)
        Me.ImportaTurniToolStripMenuItem.Text = "Importa Turni"
        Me.ImportaTurniToolStripMenuItem.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label4.Location = New System.Drawing.Point(302, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(273, 33)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Rilevatore Virtuale"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!)
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(320, 199)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(461, 42)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Inserire il codice personale"
        Me.Label5.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Location = New System.Drawing.Point(233, 284)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(463, 50)
        Me.Panel1.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.images2
        Me.Button2.Location = New System.Drawing.Point(467, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 35)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 207
        '
        'Timer4
        '
        Me.Timer4.Interval = 1000
        '
        'Timer5
        '
        Me.Timer5.Interval = 30000
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 249)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Personale Presente"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.Red
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox6.ForeColor = System.Drawing.Color.White
        Me.TextBox6.Location = New System.Drawing.Point(168, 10)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(58, 29)
        Me.TextBox6.TabIndex = 4
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 16)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(65, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Aggiorna con InOut"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.DarkCyan
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox2.ForeColor = System.Drawing.Color.White
        Me.TextBox2.Location = New System.Drawing.Point(110, 10)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(58, 29)
        Me.TextBox2.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label7.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label7.Location = New System.Drawing.Point(77, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 24)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "N°"
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(6, 42)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(217, 186)
        Me.ListBox1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        Me.Label6.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 37)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Avvisi:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.RichTextBox1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(367, 529)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(485, 182)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.info
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(417, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 37)
        Me.Button1.TabIndex = 13
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(7, 56)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(469, 120)
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.Text = ""
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(404, 7)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(50, 20)
        Me.TextBox5.TabIndex = 32
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(342, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Stato NFC"
        '
        'Timer6
        '
        Me.Timer6.Interval = 30000
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(246, 82)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 23)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Refresh"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Timer7
        '
        Me.Timer7.Interval = 50000
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.LinkLabel2.Location = New System.Drawing.Point(265, 179)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(345, 20)
        Me.LinkLabel2.TabIndex = 22
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Nuova versione disponibile clicca per aggiornare"
        Me.LinkLabel2.Visible = False
        '
        'Timer8
        '
        Me.Timer8.Interval = 300000
        '
        'cboVideoSource
        '
        Me.cboVideoSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVideoSource.FormattingEnabled = True
        Me.cboVideoSource.Location = New System.Drawing.Point(1374, 37)
        Me.cboVideoSource.Name = "cboVideoSource"
        Me.cboVideoSource.Size = New System.Drawing.Size(228, 21)
        Me.cboVideoSource.TabIndex = 23
        Me.cboVideoSource.Visible = False
        '
        'VideoSourcePlayer1
        '
        Me.VideoSourcePlayer1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VideoSourcePlayer1.Location = New System.Drawing.Point(1374, 64)
        Me.VideoSourcePlayer1.Name = "VideoSourcePlayer1"
        Me.VideoSourcePlayer1.Size = New System.Drawing.Size(228, 158)
        Me.VideoSourcePlayer1.TabIndex = 26
        Me.VideoSourcePlayer1.Text = "VideoSourcePlayer1"
        Me.VideoSourcePlayer1.VideoSource = Nothing
        Me.VideoSourcePlayer1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Location = New System.Drawing.Point(233, 210)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(664, 68)
        Me.Panel2.TabIndex = 27
        Me.Panel2.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(123, 11)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(526, 28)
        Me.ComboBox1.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label8.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label8.Location = New System.Drawing.Point(12, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(105, 24)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Commessa"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Red
        Me.Button8.Location = New System.Drawing.Point(528, 111)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(225, 34)
        Me.Button8.TabIndex = 36
        Me.Button8.Text = "Nuovo nominativo"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.LinkLabel4)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.LinkLabel1)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Location = New System.Drawing.Point(1393, 64)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(209, 140)
        Me.Panel3.TabIndex = 28
        Me.Panel3.Visible = False
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(84, 118)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(122, 13)
        Me.LinkLabel4.TabIndex = 17
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Clicca qui e scopri come"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 105)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(154, 26)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Vuoi testare la versione Pro per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "30 giorni?"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(103, 61)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(84, 13)
        Me.LinkLabel1.TabIndex = 13
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "info@vendor.example"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Scrivi a "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(164, 52)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Vuoi ricevere aiuto realtivamente " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "all'uso del programma?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hai dei sug" & _
            "gerimenti per nuove" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "funzioni da implementare?"
        '
        'Timer9
        '
        Me.Timer9.Interval = 1000
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(581, 40)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(50, 20)
        Me.TextBox3.TabIndex = 29
        Me.TextBox3.Visible = False
        '
        'Timer10
        '
        Me.Timer10.Interval = 10000
        '
        'Timer11
        '
        Me.Timer11.Interval = 5000
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(249, 91)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(47, 36)
        Me.Button5.TabIndex = 31
        Me.Button5.Text = "Resetta Tinker"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Timer12
        '
        Me.Timer12.Interval = 60000
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Button7)
        Me.Panel5.Controls.Add(Me.TextBox4)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Button6)
        Me.Panel5.Controls.Add(Me.TextBox5)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Location = New System.Drawing.Point(233, 457)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(463, 49)
        Me.Panel5.TabIndex = 32
        Me.Panel5.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(261, 23)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 33
        Me.Button7.Text = "Copia Mes"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(51, 3)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(187, 43)
        Me.TextBox4.TabIndex = 35
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Mess."
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(261, 1)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 33
        Me.Button6.Text = "Refresh"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Timer13
        '
        Me.Timer13.Interval = 5000
        '
        'Timer14
        '
        Me.Timer14.Interval = 5000
        '
        'Timer15
        '
        Me.Timer15.Interval = 25000
        '
        'Timer16
        '
        Me.Timer16.Interval = 2000
        '
        'Timer17
        '
        Me.Timer17.Interval = 300000
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(304, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(237, 24)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "Caricamento dati in corso..."
        Me.Label15.Visible = False
        '
        'Timer18
        '
        Me.Timer18.Interval = 10000
        '
        'Timer19
        '
        Me.Timer19.Interval = 30000
        '
        'Timer20
        '
        Me.Timer20.Interval = 5000
        '
        'Timer22
        '
        Me.Timer22.Interval = 4000
        '
        'Timer23
        '
        Me.Timer23.Interval = 300000
        '
        'TimerGiorno
        '
        Me.TimerGiorno.Interval = 300000
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Button12)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.Button11)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Button10)
        Me.GroupBox3.Controls.Add(Me.TextBox8)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Location = New System.Drawing.Point(1296, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(309, 371)
        Me.GroupBox3.TabIndex = 37
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.Red
        Me.Button12.Location = New System.Drawing.Point(172, 11)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(131, 34)
        Me.Button12.TabIndex = 41
        Me.Button12.Text = "Annulla"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(11, 269)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(292, 28)
        Me.ComboBox2.Sorted = True
        Me.ComboBox2.TabIndex = 40
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.Red
        Me.Button11.Location = New System.Drawing.Point(89, 321)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(131, 34)
        Me.Button11.TabIndex = 39
        Me.Button11.Text = "Uscita"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label19.Location = New System.Drawing.Point(6, 222)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 29)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "Uscita ospite"
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Red
        Me.Button10.Location = New System.Drawing.Point(89, 179)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(131, 34)
        Me.Button10.TabIndex = 37
        Me.Button10.Text = "Entrata"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.ForeColor = System.Drawing.Color.Black
        Me.TextBox8.Location = New System.Drawing.Point(11, 142)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(292, 31)
        Me.TextBox8.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label18.Location = New System.Drawing.Point(6, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(134, 29)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Nominativo"
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.ForeColor = System.Drawing.Color.Black
        Me.TextBox7.Location = New System.Drawing.Point(11, 77)
        Me.TextBox7.MaxLength = 16
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(292, 31)
        Me.TextBox7.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label17.Location = New System.Drawing.Point(6, 45)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(174, 29)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Codice Fiscale"
        '
        'Button9
        '
        Me.Button9.Image = My.Resources.Resources.info
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button9.Location = New System.Drawing.Point(417, 13)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(37, 37)
        Me.Button9.TabIndex = 13
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label16.Location = New System.Drawing.Point(6, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(132, 29)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Dati Ospite"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.ShowEditingIcon = False
        Me.DataGridView2.Size = New System.Drawing.Size(526, 629)
        Me.DataGridView2.TabIndex = 43
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Button31)
        Me.GroupBox4.Controls.Add(Me.PictureBox3)
        Me.GroupBox4.Controls.Add(Me.DataGridView2)
        Me.GroupBox4.Location = New System.Drawing.Point(1073, 37)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(532, 648)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Dati Commesse"
        Me.GroupBox4.Visible = False
        '
        'Button31
        '
        Me.Button31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button31.ForeColor = System.Drawing.Color.Red
        Me.Button31.Location = New System.Drawing.Point(364, 618)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(162, 24)
        Me.Button31.TabIndex = 42
        Me.Button31.Text = "Mostra Riepilogo Totale"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Location = New System.Drawing.Point(270, 443)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(308, 308)
        Me.PictureBox3.TabIndex = 35
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Red
        Me.Button21.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Location = New System.Drawing.Point(787, 229)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(151, 54)
        Me.Button21.TabIndex = 50
        Me.Button21.Text = "Nuovo utente"
        Me.Button21.UseVisualStyleBackColor = False
        Me.Button21.Visible = False
        '
        'Timer24
        '
        Me.Timer24.Interval = 3000
        '
        'Timer25
        '
        Me.Timer25.Interval = 10000
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(258, 143)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(57, 20)
        Me.TextBox9.TabIndex = 38
        Me.TextBox9.Visible = False
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(269, 133)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 39
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Timer26
        '
        Me.Timer26.Interval = 3600000
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.SkyBlue
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(280, 82)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(80, 63)
        Me.Button14.TabIndex = 40
        Me.Button14.Text = "Timbratura automatica"
        Me.Button14.UseVisualStyleBackColor = False
        Me.Button14.Visible = False
        '
        'Timer27
        '
        Me.Timer27.Interval = 2500
        '
        'Timer28
        '
        Me.Timer28.Interval = 2500
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(637, 38)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.TabIndex = 41
        Me.TextBox10.Visible = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.ForestGreen
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(264, 82)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(80, 63)
        Me.Button15.TabIndex = 42
        Me.Button15.Text = "Ferie/Permessi"
        Me.Button15.UseVisualStyleBackColor = False
        Me.Button15.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(6, 555)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(240, 150)
        Me.DataGridView1.TabIndex = 43
        Me.DataGridView1.Visible = False
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Location = New System.Drawing.Point(264, 81)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(108, 54)
        Me.Button16.TabIndex = 44
        Me.Button16.Text = "Esporta Elenco"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'Button17
        '
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Location = New System.Drawing.Point(264, 133)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(108, 54)
        Me.Button17.TabIndex = 45
        Me.Button17.Text = "Uscita tutti"
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button17.Visible = False
        '
        'SFD
        '
        Me.SFD.DefaultExt = "csv"
        Me.SFD.FileName = "Elenco"
        '
        'Timer29
        '
        Me.Timer29.Interval = 60000
        '
        'Timer30
        '
        Me.Timer30.Interval = 6000
        '
        'Timer31
        '
        Me.Timer31.Interval = 60000
        '
        'Button18
        '
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.Location = New System.Drawing.Point(95, 460)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(108, 54)
        Me.Button18.TabIndex = 46
        Me.Button18.Text = "Gestione nomi"
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button18.Visible = False
        '
        'TimerGardenia
        '
        Me.TimerGardenia.Interval = 240000
        '
        'Timer32
        '
        Me.Timer32.Interval = 2200
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Label20.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label20.Location = New System.Drawing.Point(1332, 688)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(273, 33)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "Rilevatore Virtuale"
        Me.Label20.Visible = False
        '
        'Timer33
        '
        Me.Timer33.Interval = 60000
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.Red
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Location = New System.Drawing.Point(903, 210)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(108, 54)
        Me.Button19.TabIndex = 48
        Me.Button19.Text = "Eventi"
        Me.Button19.UseVisualStyleBackColor = False
        Me.Button19.Visible = False
        '
        'Timer34
        '
        Me.Timer34.Interval = 15000
        '
        'Button20
        '
        Me.Button20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button20.BackColor = System.Drawing.Color.Red
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.ForeColor = System.Drawing.Color.White
        Me.Button20.Location = New System.Drawing.Point(1413, 464)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(192, 34)
        Me.Button20.TabIndex = 49
        Me.Button20.Text = "Tastiera"
        Me.Button20.UseVisualStyleBackColor = False
        Me.Button20.Visible = False
        '
        'Timer35
        '
        Me.Timer35.Interval = 302000
        '
        'Timer36
        '
        Me.Timer36.Interval = 3600000
        '
        'Timer37
        '
        Me.Timer37.Interval = 300000
        '
        'Timer38
        '
        Me.Timer38.Interval = 600000
        '
        'TimerCaserma
        '
        Me.TimerCaserma.Interval = 300000
        '
        'TimerCasermaClient
        '
        Me.TimerCasermaClient.Interval = 300000
        '
        'Timer39
        '
        Me.Timer39.Interval = 10000
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(240, 27)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 23)
        Me.Button22.TabIndex = 51
        Me.Button22.Text = "Accendi relè"
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Visible = False
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(240, 50)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(75, 23)
        Me.Button23.TabIndex = 52
        Me.Button23.Text = "Spegni relè"
        Me.Button23.UseVisualStyleBackColor = True
        Me.Button23.Visible = False
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(241, 79)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(55, 20)
        Me.TextBox11.TabIndex = 53
        Me.TextBox11.Text = "COM5"
        Me.TextBox11.Visible = False
        '
        'Timer40
        '
        Me.Timer40.Interval = 2500
        '
        'Timer41
        '
        Me.Timer41.Interval = 2500
        '
        'Timer42
        '
        Me.Timer42.Interval = 600000
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(787, 91)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(75, 23)
        Me.Button24.TabIndex = 54
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        Me.Button24.Visible = False
        '
        'Timer43
        '
        Me.Timer43.Interval = 3600000
        '
        'Timer44
        '
        Me.Timer44.Interval = 300000
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(787, 137)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(75, 23)
        Me.Button25.TabIndex = 55
        Me.Button25.Text = "Button Test"
        Me.Button25.UseVisualStyleBackColor = True
        Me.Button25.Visible = False
        '
        'Timer45
        '
        Me.Timer45.Interval = 10000
        '
        'Button26
        '
        Me.Button26.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.ForeColor = System.Drawing.Color.Red
        Me.Button26.Location = New System.Drawing.Point(692, 363)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(271, 35)
        Me.Button26.TabIndex = 56
        Me.Button26.Text = "Seleziona Nominativo"
        Me.Button26.UseVisualStyleBackColor = True
        Me.Button26.Visible = False
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(936, 38)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(75, 23)
        Me.Button27.TabIndex = 57
        Me.Button27.Text = "Button27"
        Me.Button27.UseVisualStyleBackColor = True
        Me.Button27.Visible = False
        '
        'Timer46
        '
        Me.Timer46.Interval = 10000
        '
        'Button28
        '
        Me.Button28.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button28.ForeColor = System.Drawing.Color.Red
        Me.Button28.Location = New System.Drawing.Point(1112, 616)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(225, 69)
        Me.Button28.TabIndex = 58
        Me.Button28.Text = "Riavvia Lettore di badge"
        Me.Button28.UseVisualStyleBackColor = True
        Me.Button28.Visible = False
        '
        'Timer47
        '
        Me.Timer47.Interval = 500
        '
        'Timer48
        '
        Me.Timer48.Interval = 600
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(936, 125)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(75, 23)
        Me.Button29.TabIndex = 4
        Me.Button29.Text = "Button29"
        Me.Button29.UseVisualStyleBackColor = True
        Me.Button29.Visible = False
        '
        'Timer49
        '
        Me.Timer49.Interval = 60000
        '
        'Timer50
        '
        Me.Timer50.Interval = 3000
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.Red
        Me.Button40.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button40.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button40.Location = New System.Drawing.Point(888, 213)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(151, 73)
        Me.Button40.TabIndex = 59
        Me.Button40.Text = "Gestione Commesse"
        Me.Button40.UseVisualStyleBackColor = False
        Me.Button40.Visible = False
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(953, 82)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(75, 23)
        Me.Button30.TabIndex = 60
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        Me.Button30.Visible = False
        '
        'Timer51
        '
        Me.Timer51.Interval = 600000
        '
        'TimerPresentiInTempoReale
        '
        Me.TimerPresentiInTempoReale.Interval = 180000
        '
        'Button32
        '
        Me.Button32.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button32.ForeColor = System.Drawing.Color.Red
        Me.Button32.Location = New System.Drawing.Point(464, 413)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(271, 33)
        Me.Button32.TabIndex = 61
        Me.Button32.Text = "Presenti In Tempo Reale"
        Me.Button32.UseVisualStyleBackColor = True
        Me.Button32.Visible = False
        '
        'Button202
        '
        Me.Button202.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button202.BackColor = System.Drawing.Color.Red
        Me.Button202.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button202.ForeColor = System.Drawing.Color.White
        Me.Button202.Location = New System.Drawing.Point(618, 380)
        Me.Button202.Name = "Button202"
        Me.Button202.Size = New System.Drawing.Size(192, 34)
        Me.Button202.TabIndex = 62
        Me.Button202.Text = "Tastiera"
        Me.Button202.UseVisualStyleBackColor = False
        Me.Button202.Visible = False
        '
        'TimerTelvivik
        '
        Me.TimerTelvivik.Interval = 7200000
        '
        'Timer52
        '
        Me.Timer52.Interval = 60000
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(18, 481)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(143, 37)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "00.00.00"
        Me.Label11.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button34)
        Me.Panel4.Controls.Add(Me.Button33)
        Me.Panel4.Location = New System.Drawing.Point(168, 515)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(581, 206)
        Me.Panel4.TabIndex = 4
        Me.Panel4.Visible = False
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.Red
        Me.Button34.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button34.Location = New System.Drawing.Point(323, 27)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(230, 155)
        Me.Button34.TabIndex = 1
        Me.Button34.Text = "Uscita"
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.LimeGreen
        Me.Button33.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button33.Location = New System.Drawing.Point(26, 27)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(230, 155)
        Me.Button33.TabIndex = 0
        Me.Button33.Text = "Entrata"
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Timer53
        '
        Me.Timer53.Interval = 30000
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Location = New System.Drawing.Point(714, 416)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(447, 305)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 34
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.icona2
        Me.PictureBox1.Location = New System.Drawing.Point(381, 91)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(94, 89)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Timer54
        '
        Me.Timer54.Interval = 15000
        '
        'Timer55
        '
        Me.Timer55.Interval = 700
        '
        'Timer56
        '
        Me.Timer56.Interval = 700
        '
        'Timer57
        '
        Me.Timer57.Interval = 700
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Button35)
        Me.Panel6.Controls.Add(Me.Button36)
        Me.Panel6.Location = New System.Drawing.Point(168, 463)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(373, 86)
        Me.Panel6.TabIndex = 5
        Me.Panel6.Visible = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.Red
        Me.Button35.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button35.Location = New System.Drawing.Point(195, 12)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(166, 60)
        Me.Button35.TabIndex = 1
        Me.Button35.Text = "Stampa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "16:00/07:00"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.LimeGreen
        Me.Button36.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button36.Location = New System.Drawing.Point(13, 12)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(167, 60)
        Me.Button36.TabIndex = 0
        Me.Button36.Text = "Stampa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "07:00/16:00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button36.UseVisualStyleBackColor = False
        '
        'Timer58
        '
        Me.Timer58.Interval = 2000
        '
        'Timer59
        '
        Me.Timer59.Interval = 1000
        '
        'Button37
        '
        Me.Button37.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Button37.ForeColor = System.Drawing.Color.Green
        Me.Button37.Location = New System.Drawing.Point(385, 446)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(271, 33)
        Me.Button37.TabIndex = 64
        Me.Button37.Text = "Lettura green pass"
        Me.Button37.UseVisualStyleBackColor = True
        Me.Button37.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1614, 733)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Button202)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.VideoSourcePlayer1)
        Me.Controls.Add(Me.cboVideoSource)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rilevatore Virtuale"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ModificaPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents AmministratoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaPasswordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaPercorsoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpostazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ModificaElencoPersonaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiCriptatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RicreaTimbratureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SingolaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents TurniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneCommesseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents FotoConWebcamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DimensioniMonitorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Menu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpronteDigitaliMemorizzazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImpronteDigitaliOpzioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiuntaTimbraturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents UsciteAutomaticheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents cboVideoSource As System.Windows.Forms.ComboBox
    Friend WithEvents VideoSourcePlayer1 As AForge.Controls.VideoSourcePlayer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LettoreSmartCardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AzionamentoDispositivoElettricoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer9 As System.Windows.Forms.Timer
    Friend WithEvents GestioneDisplayLCDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Timer10 As System.Windows.Forms.Timer
    Friend WithEvents Timer11 As System.Windows.Forms.Timer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Timer12 As System.Windows.Forms.Timer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Timer13 As System.Windows.Forms.Timer
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Timer14 As System.Windows.Forms.Timer
    Friend WithEvents BloccoOrariDiIngressoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer15 As System.Windows.Forms.Timer
    Friend WithEvents Timer16 As System.Windows.Forms.Timer
    Friend WithEvents OrariDiTimbraturaConsentitiPrenotatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer17 As System.Windows.Forms.Timer
    Friend WithEvents InvioDatiInOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Timer18 As System.Windows.Forms.Timer
    Friend WithEvents Timer19 As System.Windows.Forms.Timer
    Friend WithEvents PCNetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlloConnessioneDBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiornamentoManualeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer20 As System.Windows.Forms.Timer
    Friend WithEvents Timer21 As System.Windows.Forms.Timer
    Friend WithEvents EsportazioneDatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InserimentoAssenzeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents LetturaQRCodeTramiteWebcamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer22 As System.Windows.Forms.Timer
    Friend WithEvents Timer23 As System.Windows.Forms.Timer
    Friend WithEvents BackupAutomaticoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneOspiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ScadenzeEAvvisiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerGiorno As System.Windows.Forms.Timer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Timer24 As System.Windows.Forms.Timer
    Friend WithEvents Timer25 As System.Windows.Forms.Timer
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents GestioneCaricatoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer26 As System.Windows.Forms.Timer
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Timer27 As System.Windows.Forms.Timer
    Friend WithEvents Timer28 As System.Windows.Forms.Timer
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer29 As System.Windows.Forms.Timer
    Friend WithEvents AlertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlertEGestioneTurniVariabiliToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlertMessaggiDiEntrataInRitardoOUscitaInAnticipoOrariFissiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlertPresentiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorsiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer30 As System.Windows.Forms.Timer
    Friend WithEvents Timer31 As System.Windows.Forms.Timer
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TimerKaron As System.Windows.Forms.Timer
    Friend WithEvents Timer32 As System.Windows.Forms.Timer
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Timer33 As System.Windows.Forms.Timer
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Timer34 As System.Windows.Forms.Timer
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Timer35 As System.Windows.Forms.Timer
    Friend WithEvents Timer36 As System.Windows.Forms.Timer
    Friend WithEvents Timer37 As System.Windows.Forms.Timer
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Timer38 As System.Windows.Forms.Timer
    Friend WithEvents TimerCaserma As System.Windows.Forms.Timer
    Friend WithEvents TimerCasermaClient As System.Windows.Forms.Timer
    Friend WithEvents Timer39 As System.Windows.Forms.Timer
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Timer40 As System.Windows.Forms.Timer
    Friend WithEvents Timer41 As System.Windows.Forms.Timer
    Friend WithEvents Timer42 As System.Windows.Forms.Timer
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents MailRiepilogoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer43 As System.Windows.Forms.Timer
    Friend WithEvents Timer44 As System.Windows.Forms.Timer
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Timer45 As System.Windows.Forms.Timer
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents TimbraturaConSelezioneNominativoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Timer46 As System.Windows.Forms.Timer
    Friend WithEvents CreazioneNuovoCorsoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Timer47 As System.Windows.Forms.Timer
    Friend WithEvents Timer48 As System.Windows.Forms.Timer
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents LettoreNFCUFRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer49 As System.Windows.Forms.Timer
    Friend WithEvents Timer50 As System.Windows.Forms.Timer
    Friend WithEvents AlertCommesseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneCreditiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Timer51 As System.Windows.Forms.Timer
    Friend WithEvents TimerPresentiInTempoReale As System.Windows.Forms.Timer
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button202 As System.Windows.Forms.Button
End Class
