Partial Class Form1
    Inherits System.Windows.Forms.Form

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

End Class
