using System;

namespace _2048__the_Game {
    partial class Form1 : System.Windows.Forms.Form {
        
        //Descrizione classe
        //
        //Questa applicazione utilizza una griglia 4x4 per visualizzare ed implementa un gioco di abilità logica,
        //mediante interazione spaziale delle 16 tiles colorate della matrice.
        //vincerà chi riuscirà a compiere la migliore combinazione di blocchi FINO al 2048 cioè senza bloccarsi,
        
        
        internal enum Stato : int {Azzerato, Avviato, Completato, Errato} //(0,1,2,3)
        public DateTime Tempo;
        public DateTime Partenza=DateTime.Now;
        public bool AutoOn = false;
        public bool Move_R = false;
        public bool Move_L = false;
        public bool Move_U = false;
        public bool Move_D = false;
        public bool Mosse_Auto;
        public int Stato_eventi = 0;
        public int Punteggio = 0;
        public int mosse = 0;
        public int Record = 0;
        public string Giocatore;
        public System.Windows.Forms.PictureBox[] Mat4x4Pict_2048 = { };
        public int[,] Matrice4x4 = new int[5, 5];
        public int[,] Matrice_Back1 = new int[5, 5];
        public int[] Potenze_del_2 = { 2, 4, 8, 16, 32, 64, 128, 256, 512, 1024, 2048, 4096, 8192 };
        public int[] Obiettivi_Punteggio = { 2048, 4096, 8192 };
        public int Max_Potenza_Raggiunta = 0;
        public int Ultima_Potenza = 0;
        public bool Nuovo_Record = false;
        public bool Scambio_ok = false;
        public bool Scambio_ok_Back = false;
        // Score and move count saved with the undo copy.
        public int Punteggio_Back = 0;
        public int Mosse_Back = 0;
        // True while a move runs, so a key or click handled by its DoEvents calls starts no second move.
        public bool Mossa_in_corso = false;
        //sounds
        System.Media.SoundPlayer Suono1 = new System.Media.SoundPlayer(@"C:\Windows\Media\chord.wav");
        System.Media.SoundPlayer Suono2 = new System.Media.SoundPlayer(@"C:\Windows\Media\tada.wav");
        System.Media.SoundPlayer Suono3 = new System.Media.SoundPlayer(@"C:\Windows\Media\notify.wav");
        System.Media.SoundPlayer Suono4 = new System.Media.SoundPlayer(Properties.Resources.win);
        System.Media.SoundPlayer Suono5 = new System.Media.SoundPlayer(Properties.Resources.VGOMyMove);

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.StatusStrip1 = new System.Windows.Forms.StatusStrip();
			this.TSLabel_Stato = new System.Windows.Forms.ToolStripStatusLabel();
			this.TextBox_Nome = new System.Windows.Forms.TextBox();
			this.Butt_Stop = new System.Windows.Forms.Button();
			this.Button_Auto = new System.Windows.Forms.Button();
			this.NumericUpDown1 = new System.Windows.Forms.NumericUpDown();
			this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
			this.MenuStrip1 = new System.Windows.Forms.MenuStrip();
			this.OpzioniToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.Back1PassoToolStrip = new System.Windows.Forms.ToolStripMenuItem();
			this.AzzeraToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.EsciToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.DevelopersToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ZallevioTalveriaToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.DravatecoutlookitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.TaltevelBToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.Timer1 = new System.Windows.Forms.Timer(this.components);
			this.lblInfo = new System.Windows.Forms.Label();
			this.Label4 = new System.Windows.Forms.Label();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this.Label1 = new System.Windows.Forms.Label();
			this.PictureBox1 = new System.Windows.Forms.PictureBox();
			this.But_Down = new System.Windows.Forms.Button();
			this.But_R = new System.Windows.Forms.Button();
			this.But_L = new System.Windows.Forms.Button();
			this.But_UP = new System.Windows.Forms.Button();
			this.Panel1 = new System.Windows.Forms.Panel();
			this.label_Tempo = new System.Windows.Forms.Label();
			this.StatusStrip1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.NumericUpDown1)).BeginInit();
			this.MenuStrip1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).BeginInit();
			this.SuspendLayout();
			// 
			// StatusStrip1
			// 
			this.StatusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.TSLabel_Stato});
			this.StatusStrip1.Location = new System.Drawing.Point(0, 475);
			this.StatusStrip1.Name = "StatusStrip1";
			this.StatusStrip1.Size = new System.Drawing.Size(516, 22);
			this.StatusStrip1.TabIndex = 7;
			this.StatusStrip1.Text = "StatusStrip1";
			this.ToolTip1.SetToolTip(this.StatusStrip1, "Per i Records Registra il tuo Nome grazie");
			// 
			// TSLabel_Stato
			// 
			this.TSLabel_Stato.ForeColor = System.Drawing.Color.Red;
			this.TSLabel_Stato.Name = "TSLabel_Stato";
			this.TSLabel_Stato.Size = new System.Drawing.Size(37, 17);
			this.TSLabel_Stato.Text = "Stato:";
			// 
			// TextBox_Nome
			// 
			this.TextBox_Nome.Location = new System.Drawing.Point(374, 476);
			this.TextBox_Nome.Name = "TextBox_Nome";
			this.TextBox_Nome.Size = new System.Drawing.Size(121, 20);
			this.TextBox_Nome.TabIndex = 12;
			this.TextBox_Nome.Text = "Nome_Giocatore_1";
			this.ToolTip1.SetToolTip(this.TextBox_Nome, "Scrivi il tuo nome quì");
			this.TextBox_Nome.Click += new System.EventHandler(this.TextBox_Nome_Click);
			// 
			// Butt_Stop
			// 
			this.Butt_Stop.Location = new System.Drawing.Point(408, 189);
			this.Butt_Stop.Name = "Butt_Stop";
			this.Butt_Stop.Size = new System.Drawing.Size(86, 29);
			this.Butt_Stop.TabIndex = 29;
			this.Butt_Stop.Text = "Stop";
			this.ToolTip1.SetToolTip(this.Butt_Stop, "premere per fermare l\'ipnotico_random");
			this.Butt_Stop.UseVisualStyleBackColor = true;
			this.Butt_Stop.Click += new System.EventHandler(this.Butt_Stop_Click);
			// 
			// Button_Auto
			// 
			this.Button_Auto.Location = new System.Drawing.Point(408, 142);
			this.Button_Auto.Name = "Button_Auto";
			this.Button_Auto.Size = new System.Drawing.Size(86, 41);
			this.Button_Auto.TabIndex = 28;
			this.Button_Auto.Text = "Fai meglio di me?";
			this.ToolTip1.SetToolTip(this.Button_Auto, "Ipnotico auto_random");
			this.Button_Auto.UseVisualStyleBackColor = true;
			this.Button_Auto.Click += new System.EventHandler(this.Button_Auto_Click);
			// 
			// NumericUpDown1
			// 
			this.NumericUpDown1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.NumericUpDown1.Location = new System.Drawing.Point(424, 408);
			this.NumericUpDown1.Maximum = new decimal(new int[] {
            8,
            0,
            0,
            0});
			this.NumericUpDown1.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.NumericUpDown1.Name = "NumericUpDown1";
			this.NumericUpDown1.ReadOnly = true;
			this.NumericUpDown1.Size = new System.Drawing.Size(33, 20);
			this.NumericUpDown1.TabIndex = 27;
			this.ToolTip1.SetToolTip(this.NumericUpDown1, "Livello Autocompletamento mosse");
			this.NumericUpDown1.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
			// 
			// ImageList1
			// 
			this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.ImageList1.Images.SetKeyName(0, "Cella_2.png");
			this.ImageList1.Images.SetKeyName(1, "Cella_4.png");
			this.ImageList1.Images.SetKeyName(2, "Cella_8.png");
			this.ImageList1.Images.SetKeyName(3, "Cella_16.png");
			this.ImageList1.Images.SetKeyName(4, "Cella_32.png");
			this.ImageList1.Images.SetKeyName(5, "Cella_64.png");
			this.ImageList1.Images.SetKeyName(6, "Cella_128.png");
			this.ImageList1.Images.SetKeyName(7, "Cella_256.png");
			this.ImageList1.Images.SetKeyName(8, "Cella_512.png");
			this.ImageList1.Images.SetKeyName(9, "Cella_1024.png");
			this.ImageList1.Images.SetKeyName(10, "Cella_2048.png");
			this.ImageList1.Images.SetKeyName(11, "Cella_4096.png");
			this.ImageList1.Images.SetKeyName(12, "Cella_8192.png");
			// 
			// MenuStrip1
			// 
			this.MenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.OpzioniToolStripMenuItem,
            this.DevelopersToolStripMenuItem});
			this.MenuStrip1.Location = new System.Drawing.Point(0, 0);
			this.MenuStrip1.Name = "MenuStrip1";
			this.MenuStrip1.Size = new System.Drawing.Size(516, 24);
			this.MenuStrip1.TabIndex = 8;
			this.MenuStrip1.Text = "MenuStrip1";
			// 
			// OpzioniToolStripMenuItem
			// 
			this.OpzioniToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.Back1PassoToolStrip,
            this.AzzeraToolStripMenuItem,
            this.EsciToolStripMenuItem});
			this.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem";
			this.OpzioniToolStripMenuItem.Size = new System.Drawing.Size(60, 20);
			this.OpzioniToolStripMenuItem.Text = "Opzioni";
			// 
			// Back1PassoToolStrip
			// 
			this.Back1PassoToolStrip.Name = "Back1PassoToolStrip";
			this.Back1PassoToolStrip.Size = new System.Drawing.Size(145, 22);
			this.Back1PassoToolStrip.Text = "Back_1_Passo";
			this.Back1PassoToolStrip.Click += new System.EventHandler(this.Back1PassoToolStrip_Click);
			// 
			// AzzeraToolStripMenuItem
			// 
			this.AzzeraToolStripMenuItem.Name = "AzzeraToolStripMenuItem";
			this.AzzeraToolStripMenuItem.Size = new System.Drawing.Size(145, 22);
			this.AzzeraToolStripMenuItem.Text = "Azzera";
			this.AzzeraToolStripMenuItem.Click += new System.EventHandler(this.AzzeraToolStripMenuItem_Click);
			// 
			// EsciToolStripMenuItem
			// 
			this.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem";
			this.EsciToolStripMenuItem.Size = new System.Drawing.Size(145, 22);
			this.EsciToolStripMenuItem.Text = "Esci";
			this.EsciToolStripMenuItem.Click += new System.EventHandler(this.EsciToolStripMenuItem_Click);
			// 
			// DevelopersToolStripMenuItem
			// 
			this.DevelopersToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ZallevioTalveriaToolStripMenuItem,
            this.TaltevelBToolStripMenuItem});
			this.DevelopersToolStripMenuItem.Name = "DevelopersToolStripMenuItem";
			this.DevelopersToolStripMenuItem.Size = new System.Drawing.Size(77, 20);
			this.DevelopersToolStripMenuItem.Text = "Developers";
			// 
			// ZallevioTalveriaToolStripMenuItem
			// 
			this.ZallevioTalveriaToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.DravatecoutlookitToolStripMenuItem});
			this.ZallevioTalveriaToolStripMenuItem.Name = "ZallevioTalveriaToolStripMenuItem";
			this.ZallevioTalveriaToolStripMenuItem.Size = new System.Drawing.Size(157, 22);
			this.ZallevioTalveriaToolStripMenuItem.Text = "Mario Bianchi";
			// 
			// DravatecoutlookitToolStripMenuItem
			// 
			this.DravatecoutlookitToolStripMenuItem.Name = "DravatecoutlookitToolStripMenuItem";
			this.DravatecoutlookitToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
			this.DravatecoutlookitToolStripMenuItem.Text = "mario.bianchi@mail.example";
			// 
			// TaltevelBToolStripMenuItem
			// 
			this.TaltevelBToolStripMenuItem.Name = "TaltevelBToolStripMenuItem";
			this.TaltevelBToolStripMenuItem.Size = new System.Drawing.Size(157, 22);
			this.TaltevelBToolStripMenuItem.Text = "Luca Verdi";
			// 
			// Timer1
			// 
			this.Timer1.Enabled = true;
			this.Timer1.Interval = 1000;
			this.Timer1.Tick += new System.EventHandler(this.Timer1_Tick);
			// 
			// lblInfo
			// 
			this.lblInfo.BackColor = System.Drawing.Color.Transparent;
			this.lblInfo.Location = new System.Drawing.Point(255, 476);
			this.lblInfo.Name = "lblInfo";
			this.lblInfo.Size = new System.Drawing.Size(114, 18);
			this.lblInfo.TabIndex = 15;
			this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// Label4
			// 
			this.Label4.AutoSize = true;
			this.Label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label4.Location = new System.Drawing.Point(228, 408);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(55, 13);
			this.Label4.TabIndex = 26;
			this.Label4.Text = "Max_Val";
			// 
			// Label3
			// 
			this.Label3.AutoSize = true;
			this.Label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label3.Location = new System.Drawing.Point(14, 438);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(70, 13);
			this.Label3.TabIndex = 25;
			this.Label3.Text = "Record di: ";
			// 
			// Label2
			// 
			this.Label2.AutoSize = true;
			this.Label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label2.Location = new System.Drawing.Point(228, 438);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(51, 13);
			this.Label2.TabIndex = 24;
			this.Label2.Text = "Mosse: ";
			// 
			// Label1
			// 
			this.Label1.AutoSize = true;
			this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label1.Location = new System.Drawing.Point(14, 408);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(117, 13);
			this.Label1.TabIndex = 23;
			this.Label1.Text = "Punteggio Record: ";
			// 
			// PictureBox1
			// 
			this.PictureBox1.BackColor = System.Drawing.Color.Yellow;
			this.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.PictureBox1.Location = new System.Drawing.Point(408, 30);
			this.PictureBox1.Name = "PictureBox1";
			this.PictureBox1.Size = new System.Drawing.Size(86, 86);
			this.PictureBox1.TabIndex = 22;
			this.PictureBox1.TabStop = false;
			// 
			// But_Down
			// 
			this.But_Down.BackColor = System.Drawing.Color.NavajoWhite;
			this.But_Down.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.But_Down.Image = global::_2048__the_Game.Properties.Resources.d;
			this.But_Down.Location = new System.Drawing.Point(421, 438);
			this.But_Down.Name = "But_Down";
			this.But_Down.Size = new System.Drawing.Size(38, 30);
			this.But_Down.TabIndex = 21;
			this.But_Down.Tag = "D";
			this.But_Down.UseVisualStyleBackColor = false;
			this.But_Down.Click += new System.EventHandler(this.But_Down_Click);
			// 
			// But_R
			// 
			this.But_R.BackColor = System.Drawing.Color.NavajoWhite;
			this.But_R.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.But_R.Image = global::_2048__the_Game.Properties.Resources.r;
			this.But_R.Location = new System.Drawing.Point(465, 401);
			this.But_R.Name = "But_R";
			this.But_R.Size = new System.Drawing.Size(38, 30);
			this.But_R.TabIndex = 20;
			this.But_R.Tag = "R";
			this.But_R.UseVisualStyleBackColor = false;
			this.But_R.Click += new System.EventHandler(this.But_R_Click);
			// 
			// But_L
			// 
			this.But_L.BackColor = System.Drawing.Color.NavajoWhite;
			this.But_L.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.But_L.Image = global::_2048__the_Game.Properties.Resources.l;
			this.But_L.Location = new System.Drawing.Point(377, 401);
			this.But_L.Name = "But_L";
			this.But_L.Size = new System.Drawing.Size(38, 30);
			this.But_L.TabIndex = 19;
			this.But_L.Tag = "L";
			this.But_L.UseVisualStyleBackColor = false;
			this.But_L.Click += new System.EventHandler(this.But_L_Click);
			// 
			// But_UP
			// 
			this.But_UP.BackColor = System.Drawing.Color.NavajoWhite;
			this.But_UP.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.But_UP.Image = global::_2048__the_Game.Properties.Resources.u;
			this.But_UP.Location = new System.Drawing.Point(421, 365);
			this.But_UP.Name = "But_UP";
			this.But_UP.Size = new System.Drawing.Size(38, 30);
			this.But_UP.TabIndex = 18;
			this.But_UP.Tag = "U";
			this.But_UP.UseVisualStyleBackColor = false;
			this.But_UP.Click += new System.EventHandler(this.But_UP_Click);
			// 
			// Panel1
			// 
			this.Panel1.BackColor = System.Drawing.Color.Ivory;
			this.Panel1.Location = new System.Drawing.Point(17, 28);
			this.Panel1.Name = "Panel1";
			this.Panel1.Size = new System.Drawing.Size(369, 367);
			this.Panel1.TabIndex = 17;
			// 
			// label_Tempo
			// 
			this.label_Tempo.BackColor = System.Drawing.Color.Transparent;
			this.label_Tempo.Location = new System.Drawing.Point(258, 476);
			this.label_Tempo.Name = "label_Tempo";
			this.label_Tempo.Size = new System.Drawing.Size(62, 18);
			this.label_Tempo.TabIndex = 30;
			this.label_Tempo.Text = "Tempo:";
			this.label_Tempo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// Form1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.LightGreen;
			this.ClientSize = new System.Drawing.Size(516, 497);
			this.Controls.Add(this.label_Tempo);
			this.Controls.Add(this.Butt_Stop);
			this.Controls.Add(this.Button_Auto);
			this.Controls.Add(this.NumericUpDown1);
			this.Controls.Add(this.Label4);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this.Label2);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.PictureBox1);
			this.Controls.Add(this.But_Down);
			this.Controls.Add(this.But_R);
			this.Controls.Add(this.But_L);
			this.Controls.Add(this.But_UP);
			this.Controls.Add(this.Panel1);
			this.Controls.Add(this.lblInfo);
			this.Controls.Add(this.TextBox_Nome);
			this.Controls.Add(this.StatusStrip1);
			this.Controls.Add(this.MenuStrip1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "Form1";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "2048+ the Game";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.StatusStrip1.ResumeLayout(false);
			this.StatusStrip1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.NumericUpDown1)).EndInit();
			this.MenuStrip1.ResumeLayout(false);
			this.MenuStrip1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
        internal System.Windows.Forms.ToolTip ToolTip1;
        internal System.Windows.Forms.StatusStrip StatusStrip1;
        internal System.Windows.Forms.ToolStripStatusLabel TSLabel_Stato;
        internal System.Windows.Forms.Timer Timer1;
        public System.Windows.Forms.TextBox TextBox_Nome;
        internal System.Windows.Forms.Label lblInfo;
        internal System.Windows.Forms.Button Butt_Stop;
        internal System.Windows.Forms.Button Button_Auto;
        internal System.Windows.Forms.NumericUpDown NumericUpDown1;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.PictureBox PictureBox1;
        internal System.Windows.Forms.Button But_Down;
        internal System.Windows.Forms.Button But_R;
        internal System.Windows.Forms.Button But_L;
        internal System.Windows.Forms.Button But_UP;
        internal System.Windows.Forms.Panel Panel1;
        internal System.Windows.Forms.ImageList ImageList1;
        internal System.Windows.Forms.MenuStrip MenuStrip1;
        internal System.Windows.Forms.ToolStripMenuItem OpzioniToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem Back1PassoToolStrip;
        internal System.Windows.Forms.ToolStripMenuItem AzzeraToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem EsciToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem DevelopersToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem ZallevioTalveriaToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem DravatecoutlookitToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem TaltevelBToolStripMenuItem;
        internal System.Windows.Forms.Label label_Tempo;
        #endregion

    }
}
