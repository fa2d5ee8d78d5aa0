Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GestioneCommesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.TurniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.DatiCriptatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RicreaTimbratureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GestioneCommesseToolStripMenuItem
        '
        Me.GestioneCommesseToolStripMenuItem.Name = "GestioneCommesseToolStripMenuItem"
        Me.GestioneCommesseToolStripMenuItem.Size = New System.Drawing.Size(99, 20)
        Me.GestioneCommesseToolStripMenuItem.Text = "Gest. Commesse"
        '
        'Menu2
        '
        Me.Menu2.Name = "Menu2"
        Me.Menu2.Size = New System.Drawing.Size(133, 20)
        Me.Menu2.Text = "Percorso file alternativo"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Location = New System.Drawing.Point(241, 376)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(455, 56)
        Me.Panel1.TabIndex = 29
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Codice personale"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(228, 13)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(182, 29)
        Me.TextBox1.TabIndex = 0
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 357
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
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 277)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Persone Presenti"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(120, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Aggiorna con InOut"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.DarkCyan
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.White
        Me.TextBox2.Location = New System.Drawing.Point(165, 10)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(58, 29)
        Me.TextBox2.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label7.Location = New System.Drawing.Point(132, 13)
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
        Me.ListBox1.BackColor = System.Drawing.Color.YellowGreen
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(6, 42)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(217, 212)
        Me.ListBox1.TabIndex = 0
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(78, 20)
        Me.ToolStripMenuItem1.Text = "Informazioni"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 37)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Avvisi:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.RichTextBox1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(233, 531)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(463, 144)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(7, 59)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(450, 79)
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.Text = ""
        '
        'Timer6
        '
        Me.Timer6.Interval = 1500
        '
        'Timer7
        '
        Me.Timer7.Interval = 1000
        '
        'Timer8
        '
        Me.Timer8.Interval = 600000
        '
        'TurniToolStripMenuItem
        '
        Me.TurniToolStripMenuItem.Name = "TurniToolStripMenuItem"
        Me.TurniToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.TurniToolStripMenuItem.Text = "Turni"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(30, 426)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(284, 73)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "00.00.00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label3.Location = New System.Drawing.Point(63, 499)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 29)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Label3 sfsdfsdfsdfdsfssfsdf"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModificaPasswordToolStripMenuItem, Me.RegistrazioneToolStripMenuItem, Me.AmministratoreToolStripMenuItem, Me.DatiCriptatiToolStripMenuItem, Me.TurniToolStripMenuItem, Me.GestioneCommesseToolStripMenuItem, Me.ToolStripMenuItem1, Me.Menu2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(980, 24)
        Me.MenuStrip1.TabIndex = 26
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ModificaPasswordToolStripMenuItem
        '
        Me.ModificaPasswordToolStripMenuItem.Name = "ModificaPasswordToolStripMenuItem"
        Me.ModificaPasswordToolStripMenuItem.Size = New System.Drawing.Size(139, 20)
        Me.ModificaPasswordToolStripMenuItem.Text = "Modifica Password Uscita"
        '
        'RegistrazioneToolStripMenuItem
        '
        Me.RegistrazioneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SingolaToolStripMenuItem, Me.GlobaleToolStripMenuItem})
        Me.RegistrazioneToolStripMenuItem.Name = "RegistrazioneToolStripMenuItem"
        Me.RegistrazioneToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.RegistrazioneToolStripMenuItem.Text = "Registrazione"
        '
        'SingolaToolStripMenuItem
        '
        Me.SingolaToolStripMenuItem.Name = "SingolaToolStripMenuItem"
        Me.SingolaToolStripMenuItem.Size = New System.Drawing.Size(339, 22)
        Me.SingolaToolStripMenuItem.Text = "Singola"
        '
        'GlobaleToolStripMenuItem
        '
        Me.GlobaleToolStripMenuItem.Name = "GlobaleToolStripMenuItem"
        Me.GlobaleToolStripMenuItem.Size = New System.Drawing.Size(339, 22)
        Me.GlobaleToolStripMenuItem.Text = "Globale(Per chi acquista il pacchetto ""Licenze Illimitate"")"
        Me.GlobaleToolStripMenuItem.Visible = False
        '
        'AmministratoreToolStripMenuItem
        '
        Me.AmministratoreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModificaPasswordToolStripMenuItem1, Me.ModificaPercorsoToolStripMenuItem, Me.ImpostazioniToolStripMenuItem, Me.ModificaElencoPersonaleToolStripMenuItem, Me.FotoConWebcamToolStripMenuItem, Me.DimensioniMonitorToolStripMenuItem, Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem, Me.ImpronteDigitaliOpzioniToolStripMenuItem, Me.AggiuntaTimbraturaToolStripMenuItem, Me.UsciteAutomaticheToolStripMenuItem, Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem, Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem})
        Me.AmministratoreToolStripMenuItem.Name = "AmministratoreToolStripMenuItem"
        Me.AmministratoreToolStripMenuItem.Size = New System.Drawing.Size(91, 20)
        Me.AmministratoreToolStripMenuItem.Text = "Amministratore"
        '
        'ModificaPasswordToolStripMenuItem1
        '
        Me.ModificaPasswordToolStripMenuItem1.Name = "ModificaPasswordToolStripMenuItem1"
        Me.ModificaPasswordToolStripMenuItem1.Size = New System.Drawing.Size(356, 22)
        Me.ModificaPasswordToolStripMenuItem1.Text = "Modifica Password Amministratore"
        '
        'ModificaPercorsoToolStripMenuItem
        '
        Me.ModificaPercorsoToolStripMenuItem.Name = "ModificaPercorsoToolStripMenuItem"
        Me.ModificaPercorsoToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ModificaPercorsoToolStripMenuItem.Text = "Modifica Percorso timbrature"
        '
        'ImpostazioniToolStripMenuItem
        '
        Me.ImpostazioniToolStripMenuItem.Name = "ImpostazioniToolStripMenuItem"
        Me.ImpostazioniToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ImpostazioniToolStripMenuItem.Text = "Impostazioni"
        '
        'ModificaElencoPersonaleToolStripMenuItem
        '
        Me.ModificaElencoPersonaleToolStripMenuItem.Name = "ModificaElencoPersonaleToolStripMenuItem"
        Me.ModificaElencoPersonaleToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ModificaElencoPersonaleToolStripMenuItem.Text = "Modifica Elenco Personale"
        '
        'FotoConWebcamToolStripMenuItem
        '
        Me.FotoConWebcamToolStripMenuItem.Name = "FotoConWebcamToolStripMenuItem"
        Me.FotoConWebcamToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.FotoConWebcamToolStripMenuItem.Text = "Foto con webcam"
        Me.FotoConWebcamToolStripMenuItem.Visible = False
        '
        'DimensioniMonitorToolStripMenuItem
        '
        Me.DimensioniMonitorToolStripMenuItem.Name = "DimensioniMonitorToolStripMenuItem"
        Me.DimensioniMonitorToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.DimensioniMonitorToolStripMenuItem.Text = "Dimensioni Monitor"
        '
        'ImpronteDigitaliMemorizzazioneToolStripMenuItem
        '
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Name = "ImpronteDigitaliMemorizzazioneToolStripMenuItem"
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Text = "Impronte digitali - memorizzazione"
        Me.ImpronteDigitaliMemorizzazioneToolStripMenuItem.Visible = False
        '
        'ImpronteDigitaliOpzioniToolStripMenuItem
        '
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Name = "ImpronteDigitaliOpzioniToolStripMenuItem"
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Text = "Impronte digitali - Opzioni"
        Me.ImpronteDigitaliOpzioniToolStripMenuItem.Visible = False
        '
        'AggiuntaTimbraturaToolStripMenuItem
        '
        Me.AggiuntaTimbraturaToolStripMenuItem.Name = "AggiuntaTimbraturaToolStripMenuItem"
        Me.AggiuntaTimbraturaToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.AggiuntaTimbraturaToolStripMenuItem.Text = "Aggiunta timbratura"
        '
        'UsciteAutomaticheToolStripMenuItem
        '
        Me.UsciteAutomaticheToolStripMenuItem.Name = "UsciteAutomaticheToolStripMenuItem"
        Me.UsciteAutomaticheToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.UsciteAutomaticheToolStripMenuItem.Text = "Uscite Automatiche"
        '
        'TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem
        '
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Name = "TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem"
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.TimbratureOdiernePerUtentiInOutMultisedeToolStripMenuItem.Text = "Timbrature odierne(Per utenti InOut multisede)"
        '
        'GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem
        '
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Name = "GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem"
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.GestioneLimiteTimbratureperAssociazioniPalestreEccToolStripMenuItem.Text = "Gestione limite timbrature(per associazioni, palestre, ecc..)"
        '
        'DatiCriptatiToolStripMenuItem
        '
        Me.DatiCriptatiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RicreaTimbratureToolStripMenuItem})
        Me.DatiCriptatiToolStripMenuItem.Name = "DatiCriptatiToolStripMenuItem"
        Me.DatiCriptatiToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.DatiCriptatiToolStripMenuItem.Text = "Dati Criptati"
        '
        'RicreaTimbratureToolStripMenuItem
        '
        Me.RicreaTimbratureToolStripMenuItem.Name = "RicreaTimbratureToolStripMenuItem"
        Me.RicreaTimbratureToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.RicreaTimbratureToolStripMenuItem.Text = "Ricrea Timbrature"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(273, 353)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(345, 20)
        Me.LinkLabel2.TabIndex = 33
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Nuova versione disponibile clicca per aggiornare"
        Me.LinkLabel2.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.images2
        Me.Button2.Location = New System.Drawing.Point(416, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(35, 35)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.info
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(138, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 37)
        Me.Button1.TabIndex = 13
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(290, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 300)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Orange
        Me.ClientSize = New System.Drawing.Size(980, 685)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TimbraCam"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GestioneCommesseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
