<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.But_UP = New System.Windows.Forms.Button()
        Me.But_L = New System.Windows.Forms.Button()
        Me.But_R = New System.Windows.Forms.Button()
        Me.But_Down = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox_Nome = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSLabel_Stato = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button_Auto = New System.Windows.Forms.Button()
        Me.Butt_Stop = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Back1PassoToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.AzzeraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevelopersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZallevioTalveriaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UllerizalleviooutlookitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TaltevelBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.Panel1.Location = New System.Drawing.Point(18, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(369, 367)
        Me.Panel1.TabIndex = 0
        '
        'But_UP
        '
        Me.But_UP.BackColor = System.Drawing.Color.NavajoWhite
        Me.But_UP.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.But_UP.Image = Global._2048_the_game.My.Resources.Resources.u
        Me.But_UP.Location = New System.Drawing.Point(422, 371)
        Me.But_UP.Name = "But_UP"
        Me.But_UP.Size = New System.Drawing.Size(38, 30)
        Me.But_UP.TabIndex = 1
        Me.But_UP.Tag = "U"
        Me.But_UP.UseVisualStyleBackColor = False
        '
        'But_L
        '
        Me.But_L.BackColor = System.Drawing.Color.NavajoWhite
        Me.But_L.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.But_L.Image = Global._2048_the_game.My.Resources.Resources.l
        Me.But_L.Location = New System.Drawing.Point(378, 407)
        Me.But_L.Name = "But_L"
        Me.But_L.Size = New System.Drawing.Size(38, 30)
        Me.But_L.TabIndex = 2
        Me.But_L.Tag = "L"
        Me.But_L.UseVisualStyleBackColor = False
        '
        'But_R
        '
        Me.But_R.BackColor = System.Drawing.Color.NavajoWhite
        Me.But_R.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.But_R.Image = Global._2048_the_game.My.Resources.Resources.r
        Me.But_R.Location = New System.Drawing.Point(466, 407)
        Me.But_R.Name = "But_R"
        Me.But_R.Size = New System.Drawing.Size(38, 30)
        Me.But_R.TabIndex = 3
        Me.But_R.Tag = "R"
        Me.But_R.UseVisualStyleBackColor = False
        '
        'But_Down
        '
        Me.But_Down.BackColor = System.Drawing.Color.NavajoWhite
        Me.But_Down.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.But_Down.Image = Global._2048_the_game.My.Resources.Resources.d
        Me.But_Down.Location = New System.Drawing.Point(422, 444)
        Me.But_Down.Name = "But_Down"
        Me.But_Down.Size = New System.Drawing.Size(38, 30)
        Me.But_Down.TabIndex = 4
        Me.But_Down.Tag = "D"
        Me.But_Down.UseVisualStyleBackColor = False
        '
        'TextBox_Nome
        '
        Me.TextBox_Nome.Location = New System.Drawing.Point(369, 476)
        Me.TextBox_Nome.Name = "TextBox_Nome"
        Me.TextBox_Nome.Size = New System.Drawing.Size(121, 20)
        Me.TextBox_Nome.TabIndex = 11
        Me.TextBox_Nome.Text = "Nome_Giocatore_1"
        Me.ToolTip1.SetToolTip(Me.TextBox_Nome, "Scrivi il tuo nome quì")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLabel_Stato})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 475)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(516, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.ToolTip1.SetToolTip(Me.StatusStrip1, "Per i Records Registra il tuo Nome grazie")
        '
        'TSLabel_Stato
        '
        Me.TSLabel_Stato.ForeColor = System.Drawing.Color.Red
        Me.TSLabel_Stato.Name = "TSLabel_Stato"
        Me.TSLabel_Stato.Size = New System.Drawing.Size(37, 17)
        Me.TSLabel_Stato.Text = "Stato:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(425, 414)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.ReadOnly = True
        Me.NumericUpDown1.Size = New System.Drawing.Size(33, 20)
        Me.NumericUpDown1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "Livello Autocompletamento mosse")
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Button_Auto
        '
        Me.Button_Auto.Location = New System.Drawing.Point(409, 148)
        Me.Button_Auto.Name = "Button_Auto"
        Me.Button_Auto.Size = New System.Drawing.Size(86, 41)
        Me.Button_Auto.TabIndex = 15
        Me.Button_Auto.Text = "Fai meglio di me?"
        Me.ToolTip1.SetToolTip(Me.Button_Auto, "Ipnotico auto_random")
        Me.Button_Auto.UseVisualStyleBackColor = True
        '
        'Butt_Stop
        '
        Me.Butt_Stop.Location = New System.Drawing.Point(409, 195)
        Me.Butt_Stop.Name = "Butt_Stop"
        Me.Butt_Stop.Size = New System.Drawing.Size(86, 29)
        Me.Butt_Stop.TabIndex = 16
        Me.Butt_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Butt_Stop, "premere per fermare l'ipnotico_random")
        Me.Butt_Stop.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Cella_2.png")
        Me.ImageList1.Images.SetKeyName(1, "Cella_4.png")
        Me.ImageList1.Images.SetKeyName(2, "Cella_8.png")
        Me.ImageList1.Images.SetKeyName(3, "Cella_16.png")
        Me.ImageList1.Images.SetKeyName(4, "Cella_32.png")
        Me.ImageList1.Images.SetKeyName(5, "Cella_64.png")
        Me.ImageList1.Images.SetKeyName(6, "Cella_128.png")
        Me.ImageList1.Images.SetKeyName(7, "Cella_256.png")
        Me.ImageList1.Images.SetKeyName(8, "Cella_512.png")
        Me.ImageList1.Images.SetKeyName(9, "Cella_1024.png")
        Me.ImageList1.Images.SetKeyName(10, "Cella_2048.png")
        Me.ImageList1.Images.SetKeyName(11, "Cella_4096.png")
        Me.ImageList1.Images.SetKeyName(12, "Cella_8192.png")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpzioniToolStripMenuItem, Me.DevelopersToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(516, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OpzioniToolStripMenuItem
        '
        Me.OpzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Back1PassoToolStrip, Me.AzzeraToolStripMenuItem, Me.EsciToolStripMenuItem})
        Me.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        Me.OpzioniToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.OpzioniToolStripMenuItem.Text = "Opzioni"
        '
        'Back1PassoToolStrip
        '
        Me.Back1PassoToolStrip.Name = "Back1PassoToolStrip"
        Me.Back1PassoToolStrip.Size = New System.Drawing.Size(145, 22)
        Me.Back1PassoToolStrip.Text = "Back_1_Passo"
        '
        'AzzeraToolStripMenuItem
        '
        Me.AzzeraToolStripMenuItem.Name = "AzzeraToolStripMenuItem"
        Me.AzzeraToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.AzzeraToolStripMenuItem.Text = "Azzera"
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.EsciToolStripMenuItem.Text = "Esci"
        '
        'DevelopersToolStripMenuItem
        '
        Me.DevelopersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZallevioTalveriaToolStripMenuItem, Me.TaltevelBToolStripMenuItem})
        Me.DevelopersToolStripMenuItem.Name = "DevelopersToolStripMenuItem"
        Me.DevelopersToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.DevelopersToolStripMenuItem.Text = "Developers"
        '
        'ZallevioTalveriaToolStripMenuItem
        '
        Me.ZallevioTalveriaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UllerizalleviooutlookitToolStripMenuItem})
        Me.ZallevioTalveriaToolStripMenuItem.Name = "ZallevioTalveriaToolStripMenuItem"
        Me.ZallevioTalveriaToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ZallevioTalveriaToolStripMenuItem.Text = "Zallevio Talveria"
        '
        'UllerizalleviooutlookitToolStripMenuItem
        '
        Me.UllerizalleviooutlookitToolStripMenuItem.Name = "UllerizalleviooutlookitToolStripMenuItem"
        Me.UllerizalleviooutlookitToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.UllerizalleviooutlookitToolStripMenuItem.Text = "sviluppatore@posta.example"
        '
        'TaltevelBToolStripMenuItem
        '
        Me.TaltevelBToolStripMenuItem.Name = "TaltevelBToolStripMenuItem"
        Me.TaltevelBToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.TaltevelBToolStripMenuItem.Text = "Taltevel Quadevan"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Yellow
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(409, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(86, 86)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 414)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Punteggio Record: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(229, 444)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Mosse: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 444)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Record di: "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(229, 414)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Max_Val"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(254, 478)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(113, 17)
        Me.lblInfo.TabIndex = 14
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGreen
        Me.ClientSize = New System.Drawing.Size(516, 497)
        Me.Controls.Add(Me.Butt_Stop)
        Me.Controls.Add(Me.Button_Auto)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox_Nome)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.But_Down)
        Me.Controls.Add(Me.But_R)
        Me.Controls.Add(Me.But_L)
        Me.Controls.Add(Me.But_UP)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "2048 the Game"
        Me.ToolTip1.SetToolTip(Me, "Game_2048 by Zallevio_Talveria")
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents But_UP As Button
    Friend WithEvents But_L As Button
    Friend WithEvents But_R As Button
    Friend WithEvents But_Down As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents OpzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSLabel_Stato As ToolStripStatusLabel
    Friend WithEvents Back1PassoToolStrip As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents AzzeraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox_Nome As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents EsciToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DevelopersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZallevioTalveriaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UllerizalleviooutlookitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lblInfo As Label
    Friend WithEvents Button_Auto As Button
    Friend WithEvents Butt_Stop As Button
    Friend WithEvents TaltevelBToolStripMenuItem As ToolStripMenuItem
End Class
