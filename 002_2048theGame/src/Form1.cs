/*
 * Runs a 2048-style sliding tile game on this form. The board is a 5x5 int array of which only
 * indices 1..4 are used; the value 1 marks an empty cell and any other value is a tile holding a
 * power of two. An arrow key or button click goes to a direction handler, which works in this
 * order: Consenso_Mosse checks whether the move can change anything, a one-step undo copy is
 * saved, an Elabora method slides and merges the tiles, and then either a random tile is added and
 * the board redrawn, or verifica_Mosse checks whether any move is left. The shared flags tie the
 * calls together: Elabora sets Scambio_ok and the handler reads it, Stato_eventi decides whether a
 * new game gets a second tile, Mossa_in_corso blocks a second move from starting inside a running
 * one, and AutoOn drives and stops the automatic player.
 */
using System;

namespace _2048__the_Game
{
    public partial class Form1
    {
        public Form1()
        {
            // Builds the designer controls and hooks Form1_Load, which builds the board once the
            // form loads.
            InitializeComponent();
        }
        //-----------------------------------------------------------------
        // matrice 4x4
        //-----------------------------------------------------------------

        //=======================================================================
        //Principale startup
        //
        private void Form1_Load(System.Object sender, System.EventArgs e)
        {
            Nuovo_Record = false;
            Scambio_ok = true;
            Scambio_ok_Back = true;
            Mosse_Auto = true;

            Move_R = false;
            Move_L = false;
            Move_U = false;
            Move_D = false;


            // Empties the board (every cell set to 1) before Stato_eventi is set to Azzerato, so
            // the Random_Matrice4x4_2048 call below places two tiles for the opening position.
            Inizializza_Matrice2048(ref Matrice4x4);
            Stato_eventi = (int)Stato.Azzerato;
            System.Windows.Forms.Application.DoEvents();


            // The picture boxes must exist before Visualizza_Immagine_Celle2048 runs, because it
            // indexes Mat4x4Pict_2048 from 0 to 15.
            CreaSchema4X4Classic2048();
            System.Windows.Forms.Application.DoEvents();


            Random_Matrice4x4_2048(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();




            Visualizza_Immagine_Celle2048(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();


            // The undo copy starts out equal to the opening board, so an undo before the first
            // move shows the starting position again.
            Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1);
            System.Windows.Forms.Application.DoEvents();
            this.Text = this.Text + " v.6.1.1 ";
            TextBox_Nome.BackColor = System.Drawing.Color.Yellow;
        }

        //****************************
        //points creation looks

        public void CreaSchema4X4Classic2048()
        {
            // Clears the panel first, so calling this again replaces the old boxes instead of
            // adding 16 more.
            Panel1.Controls.Clear();

            // Boxes are stored row by row: index m = (i-1)*4 + (j-1), so row 2, column 3 is m = 6.
            this.Mat4x4Pict_2048 = new System.Windows.Forms.PictureBox[16];
            int IndiceXX = 0;
            int IndiceYY = 0;
            int m = 0;
            int n = 0;

            // Each box is 84 px with a 2 px gap, so a step is 86 px. Row 2, column 3 sits at x =
            // 13 + 2*86 = 185 and y = 12 + 86 = 98.
            IndiceYY =12;
            m = 0;
            n = 84;
            for (int i= 1; i <= 4; i++)
            {
                IndiceXX =13;
                for ( int j= 1; j <= 4; j++)
                {
                    this.Mat4x4Pict_2048[m] = new System.Windows.Forms.PictureBox();
                    this.Mat4x4Pict_2048[m].AutoSize = false;
                    this.Mat4x4Pict_2048[m].Font = new System.Drawing.Font("Arial", 12f, System.Drawing.FontStyle.Bold);
                    this.Mat4x4Pict_2048[m].Size = new System.Drawing.Size(n, n);
                    this.Mat4x4Pict_2048[m].Location = new System.Drawing.Point(IndiceXX, IndiceYY);
                    this.Mat4x4Pict_2048[m].BackColor = System.Drawing.Color.Bisque;
                    this.Mat4x4Pict_2048[m].ForeColor = System.Drawing.Color.Maroon;
                    this.Mat4x4Pict_2048[m].Name = "Cella_" + Convert.ToString(i) + "-" + Convert.ToString(j);
                    this.Mat4x4Pict_2048[m].Text = Convert.ToString(j);
                    // The "row-column" tag is the key that Visualizza_Immagine_Celle2048 matches
                    // to find a box's grid cell. Changing its format would stop tiles from being
                    // drawn.
                    this.Mat4x4Pict_2048[m].Tag = Convert.ToString(i) + "-" + Convert.ToString(j);
                    this.Mat4x4Pict_2048[m].BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
                    Panel1.Controls.Add(this.Mat4x4Pict_2048[m]);

                    IndiceXX = IndiceXX + n + 2;
                    m++;
                }
                IndiceYY = IndiceYY + n + 2;
            }

        }



        /// <summary>
        /// Returns true when a move in direction Direz ("U", "L", "D" or "R") would change the
        /// grid. That is the case when some neighbouring pair along the move axis is either two
        /// equal tiles, or an empty cell with a tile on the side the tiles move away from. Any
        /// other string returns false. The handlers use the result only to decide whether to save
        /// the undo copy.
        /// </summary>
        public bool Consenso_Mosse(ref int[,] Matr2048, string Direz)
        {
            bool ritorno = false;
            // Up compares row i with the row below it, i+1. A cell of 1 with a tile below means
            // that tile can slide up.
            if (Direz == "U")
            {
                for (int i = 1; i <= 3; i++)
                {
                    for (int j = 4; j >= 1; j--)
                    {
                        if (Matr2048[i, j] == Matr2048[i + 1, j] & Matr2048[i, j] > 1) { ritorno = true; }
                        if (Matr2048[i, j] == 1 & Matr2048[i + 1, j] > 1) { ritorno = true; }
                    }
                }
            }
            else if (Direz == "L")
            {
                // Left compares column j with column j+1 to its right.
                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 1; j <= 3; j++)
                    {
                        if (Matr2048[i, j] == Matr2048[i, j + 1] & Matr2048[i, j] > 1) { ritorno = true; }
                        if (Matr2048[i, j] == 1 & Matr2048[i, j + 1] > 1) { ritorno = true; }
                    }
                }
            }
            else if (Direz == "D")
            {
                // Down compares row i with the row above it, i-1.
                for (int i = 4; i >= 2; i--)
                {
                    for (int j = 1; j <= 4; j++)
                    {
                        if (Matr2048[i, j] == 1 & Matr2048[i - 1, j] > 1) { ritorno = true; }
                        if (Matr2048[i, j] == Matr2048[i - 1, j] & Matr2048[i, j] > 1) { ritorno = true; }
                    }
                }
            }
            else if (Direz == "R")
            {
                // Right compares column j with column j-1 to its left.
                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 4; j >= 2; j--)
                    {
                        if (Matr2048[i, j] == 1 & Matr2048[i, j - 1] > 1) { ritorno = true; }
                        if (Matr2048[i, j] == Matr2048[i, j - 1] & Matr2048[i, j] > 1) { ritorno = true; }
                    }
                }
            }
            return ritorno;
        }

        //--------------------------------------------------------------------------
        //pulsanti
        //--------------------------------------------------------------------------

        private void But_UP_Click(System.Object sender, System.EventArgs e)
        {
            // A DoEvents call inside a running move can dispatch another key or click to this
            // handler. The flag makes that nested call return at once.
            if (Mossa_in_corso) { return; }
            Mossa_in_corso = true;
            // The undo copy, score, flag and move count are saved only when the move can change
            // the grid, so pressing a blocked direction keeps the earlier undo point.
            Move_U = Consenso_Mosse(ref Matrice4x4, "U");
            if (Move_U)
            {

                this.Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1);
                Scambio_ok_Back = Scambio_ok;
                Punteggio_Back = Punteggio;
                Mosse_Back = mosse;
            }

            // Elabora_Matrice4x4_UP sets Scambio_ok to true as soon as any tile slides or merges,
            // so after the call it tells whether this move changed the board.
            Scambio_ok = false;
            System.Windows.Forms.Application.DoEvents();
            this.Elabora_Matrice4x4_UP(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();


            // A new tile is added only after a change, so a random tile never lands on a board the
            // move left untouched. A change always frees at least one cell, which the random
            // placement needs.
            if (Scambio_ok)
            {
                this.Random_Matrice4x4_2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
                this.Visualizza_Immagine_Celle2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
            }
            else
            {
                // When nothing moved, this checks whether the board is blocked. It shows the
                // game-over message, or during auto play updates the auto flags.
                this.verifica_Mosse(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
            }

            // Highlights the pressed direction and adds one to the move count, whether or not the
            // board changed.
            this.cambia_colore_P("U");
            Mossa_in_corso = false;
        }

        /// <summary>
        /// Same sequence as the Up handler, using the Down check and the Down slide.
        /// </summary>
        private void But_Down_Click(System.Object sender, System.EventArgs e)
        {
            if (Mossa_in_corso) { return; }
            Mossa_in_corso = true;
            Move_D = Consenso_Mosse(ref Matrice4x4, "D");
            if (Move_D)
            {

                Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1);
                Scambio_ok_Back = Scambio_ok;
                Punteggio_Back = Punteggio;
                Mosse_Back = mosse;
            }

            Scambio_ok = false;
            System.Windows.Forms.Application.DoEvents();
            this.Elabora_Matrice4x4_Down(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();

            if (Scambio_ok)
            {
                this.Random_Matrice4x4_2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
                this.Visualizza_Immagine_Celle2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();

            }
            else
            {
                this.verifica_Mosse(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();

            }

            this.cambia_colore_P("D");
            Mossa_in_corso = false;
        }

        /// <summary>
        /// Same sequence as the Up handler, using the Right check and the Right slide.
        /// </summary>
        private void But_R_Click(System.Object sender, System.EventArgs e)
        {
            if (Mossa_in_corso) { return; }
            Mossa_in_corso = true;
            Move_R = Consenso_Mosse(ref Matrice4x4, "R");
            if (Move_R)
            {

                Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1);
                Scambio_ok_Back = Scambio_ok;
                Punteggio_Back = Punteggio;
                Mosse_Back = mosse;
            }

            Scambio_ok = false;
            System.Windows.Forms.Application.DoEvents();
            this.Elabora_Matrice4x4_Right(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();

            if (Scambio_ok)
            {

                this.Random_Matrice4x4_2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
                this.Visualizza_Immagine_Celle2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();

            }
            else
            {
                this.verifica_Mosse(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();

            }

            this.cambia_colore_P("R");
            Mossa_in_corso = false;
        }

        /// <summary>
        /// Same sequence as the Up handler, using the Left check and the Left slide.
        /// </summary>
        private void But_L_Click(System.Object sender, System.EventArgs e)
        {
            if (Mossa_in_corso) { return; }
            Mossa_in_corso = true;
            Move_L = Consenso_Mosse(ref Matrice4x4, "L");
            if (Move_L)
            {

                Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1);
                Scambio_ok_Back = Scambio_ok;
                Punteggio_Back = Punteggio;
                Mosse_Back = mosse;
            }

            Scambio_ok = false;
            System.Windows.Forms.Application.DoEvents();
            this.Elabora_Matrice4x4_Left(ref Matrice4x4);
            System.Windows.Forms.Application.DoEvents();

            if (Scambio_ok)
            {
                this.Random_Matrice4x4_2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
                this.Visualizza_Immagine_Celle2048(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
            }
            else
            {
                this.verifica_Mosse(ref Matrice4x4);
                System.Windows.Forms.Application.DoEvents();
            }

            this.cambia_colore_P("L");
            Mossa_in_corso = false;
        }

        //-------------------------------------------------
        // menu Strip
        //-------------------------------------------------

        private void Back1PassoToolStrip_Click(System.Object sender, System.EventArgs e)
        {
            // Undo goes back only one step. It restores the single copy and the score, flag and
            // move count that were saved with it.
            Copia_Matrice2048(ref Matrice_Back1, ref Matrice4x4);
            Punteggio = Punteggio_Back;
            System.Windows.Forms.Application.DoEvents();
            // Redrawing also refreshes the score label from the restored score. The largest value
            // reached is kept as it is, because it is not part of the saved copy.
            Visualizza_Immagine_Celle2048(ref Matrice4x4);
            Scambio_ok = Scambio_ok_Back;
            mosse = Mosse_Back;
        }

        /// <summary>
        /// The arrow keys are sent to the same handlers as the on-screen buttons. Returning true
        /// marks them as handled; other keys go on to the form's default key processing.
        /// </summary>
        protected override bool ProcessCmdKey(ref System.Windows.Forms.Message msg, System.Windows.Forms.Keys keyData)
        {

            // Lets pending messages run before the key is handled, so a highlight or redraw left
            // over from the last move is painted first.
            System.Windows.Forms.Application.DoEvents();
            if (keyData == System.Windows.Forms.Keys.Down)
            {
                But_Down.Focus();
                // Moves the focus to the matching button before calling its click handler
                // directly. A key held down while a move runs is dropped by the handler's
                // Mossa_in_corso check.
                But_Down_Click(But_Down, new System.EventArgs());
            }
            else if (keyData == System.Windows.Forms.Keys.Up)
            {
                But_UP.Focus();
                But_UP_Click(But_UP, new System.EventArgs());
            }
            else if (keyData == System.Windows.Forms.Keys.Left)
            {
                But_L.Focus();
                But_L_Click(But_L, new System.EventArgs());
            }
            else if (keyData == System.Windows.Forms.Keys.Right)
            {
                But_R.Focus();
                But_R_Click(But_R, new System.EventArgs());
            }
            else
            {
                // Keys other than the four arrows keep their normal form behaviour, such as Tab or
                // typing in the name box.
                return base.ProcessCmdKey(ref msg, keyData);
            }

            return true;
        }

        /// <summary>
        /// Every button is reset to white and only the one matching tags is darkened. An unknown
        /// tag leaves all four white but still counts a move.
        /// </summary>
        public void cambia_colore_P(string tags)
        {

            But_L.BackColor = System.Drawing.Color.White;
            But_R.BackColor = System.Drawing.Color.White;
            But_UP.BackColor = System.Drawing.Color.White;
            But_Down.BackColor = System.Drawing.Color.White;


            if (tags == "L")
            {
                But_L.BackColor = System.Drawing.Color.DarkOliveGreen;
            }
            else if (tags == "R")
            {
                But_R.BackColor = System.Drawing.Color.DarkOliveGreen;
            }
            else if (tags == "U")
            {
                But_UP.BackColor = System.Drawing.Color.DarkOliveGreen;
            }
            else if (tags == "D")
            {
                But_Down.BackColor = System.Drawing.Color.DarkOliveGreen;
            }

            // This is the only place the move count goes up. The timer starts showing elapsed time
            // once it is no longer 0.
            mosse++;
        }

        /// <summary>
        /// Called once for each merge with the new tile value P. It keeps the highest value reached
        /// and plays the win sound the first time 2048, 4096 or 8192 is reached.
        /// </summary>
        public void Verifica_Ultima_Potenza(Int32 P)
        {
            System.Windows.Forms.Application.DoEvents();
            // Each merge pauses the UI thread for 200 ms, so a move with three merges takes at
            // least 600 ms.
            System.Threading.Thread.Sleep(200);
            Ultima_Potenza = P;
            if (Ultima_Potenza > Max_Potenza_Raggiunta)
            {
                Max_Potenza_Raggiunta = Ultima_Potenza;
            }
            // A goal entry is set to 0 after its sound plays, which makes each goal fire once.
            // Inizializza_Matrice2048 can also pre-clear goals from the saved record.
            if (Max_Potenza_Raggiunta == 2048 && Obiettivi_Punteggio[0] == 2048)
            {
                Suono4.Play();
                Obiettivi_Punteggio[0] = 0;
            }
            if (Max_Potenza_Raggiunta == 4096 && Obiettivi_Punteggio[1] == 4096)
            {
                Suono4.Play();
                Obiettivi_Punteggio[1] = 0;
            }
            if (Max_Potenza_Raggiunta == 8192 && Obiettivi_Punteggio[2] == 8192)
            {
                Suono4.Play();
                Obiettivi_Punteggio[2] = 0;
            }
            System.Windows.Forms.Application.DoEvents();
        }




        /// <summary>
        /// Moves every tile down. Cells with i from 4 down to 2 are compared with the cell above,
        /// i-1. The first loop makes NumericUpDown1.Value passes (1 to 8, default 2). Each pass
        /// slides a tile into an empty cell below it, and on passes 0 and 2 also merges equal
        /// neighbours, adding the merged value to Punteggio. A value of 1 or 2 therefore gives one
        /// merge pass and 3 to 8 give two. The second loop repeats plain slides until none happen,
        /// which packs the tiles against the bottom edge.
        /// </summary>
        public void Elabora_Matrice4x4_Down(ref int[,] Matr2048)
        {
            int IndiceX = 0;

            Scambio_ok = false;
            while (IndiceX < NumericUpDown1.Value)
            {

                for (int i = 4; i >= 2; i--)
                {
                    for (int j = 1; j <= 4; j++)
                    {
                        // A slide first, so a merge on the same pass compares the tile that has
                        // just moved in.
                        if (Matr2048[i, j] == 1 && Matr2048[i - 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i - 1, j];
                            Matr2048[i - 1, j] = 1;

                            Scambio_ok = true;
                        }
                        // Only passes 0 and 2 merge, so a tile can be merged at most twice in one
                        // move. The slides on the other passes close the gaps that merges leave.
                        if (IndiceX == 0 || IndiceX == 2)
                        {
                            if (Matr2048[i, j] == Matr2048[i - 1, j] && Matr2048[i, j] > 1)
                            {
                                Matr2048[i, j] = Matr2048[i, j] * 2;
                                Matr2048[i - 1, j] = 1;
                                // The score grows by the new tile's value: two 8s merging add 16.
                                Punteggio = Punteggio + Matr2048[i, j];
                                Scambio_ok = true;
                                Suono5.Play();
                                System.Windows.Forms.Application.DoEvents();
                                Verifica_Ultima_Potenza(Matr2048[i, j]);

                            }
                        }
                        // A second slide fills the cell the merge just emptied before the scan
                        // moves on.
                        if (Matr2048[i, j] == 1 && Matr2048[i - 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i - 1, j];
                            Matr2048[i - 1, j] = 1;
                            Scambio_ok = true;
                        }
                    }

                }
                IndiceX++;
            }
            // Setting IndiceX to 1 makes the loop body run at least once. Any slide sets it to 1
            // again, so the loop ends only after a full scan in which nothing slid. No merges
            // happen here.
            IndiceX = 1;
            while (IndiceX == 1)
            {
                IndiceX = 0;
                for (int i = 4; i >= 2; i--)
                {
                    for (int j = 1; j <= 4; j++)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i - 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i - 1, j];
                            Matr2048[i - 1, j] = 1;
                            IndiceX = 1;
                            Scambio_ok = true;
                        }
                    }
                }
            }
        }

        //================================
        public void Elabora_Matrice4x4_UP(ref int[,] Matr2048)
        {
            // Up mirrors Down: rows 1 to 3 are compared with row i+1 below them, so tiles gather
            // towards row 1. The pass count, the merge passes (0 and 2) and the final packing loop
            // follow the same rules.
            int IndiceX = 0;

            Scambio_ok = false;
            while (IndiceX < NumericUpDown1.Value)
            {

                for (int i = 1; i <= 3; i++)
                {
                    for (int j = 4; j >= 1; j--)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i + 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i + 1, j];
                            Matr2048[i + 1, j] = 1;
                            Scambio_ok = true;
                        }
                        if (IndiceX == 0 || IndiceX == 2)
                        {
                            if (Matr2048[i, j] == Matr2048[i + 1, j] && Matr2048[i, j] > 1)
                            {
                                Matr2048[i, j] = Matr2048[i, j] * 2;
                                Matr2048[i + 1, j] = 1;
                                Punteggio = Punteggio + Matr2048[i, j];
                                Scambio_ok = true;
                                Suono5.Play();
                                System.Windows.Forms.Application.DoEvents();
                                Verifica_Ultima_Potenza(Matr2048[i, j]);

                            }
                        }
                        if (Matr2048[i, j] == 1 && Matr2048[i + 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i + 1, j];
                            Matr2048[i + 1, j] = 1;
                            Scambio_ok = true;
                        }
                    }

                }
                IndiceX++;
            }
            IndiceX = 1;
            while (IndiceX == 1)
            {
                IndiceX = 0;

                // Repeats plain upward slides until a full scan moves nothing.
                for (int i = 1; i <= 3; i++)
                {
                    for (int j = 4; j >= 1; j--)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i + 1, j] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i + 1, j];
                            Matr2048[i + 1, j] = 1;
                            IndiceX = 1;
                            Scambio_ok = true;
                        }
                    }
                }
            }
        }

        //-------------------------------
        public void Elabora_Matrice4x4_Left(ref int[,] Matr2048)
        {
            // Left mirrors Down along the rows: column j is compared with j+1. For example, the
            // row [2,2,1,4] with the default Value of 2: on pass 0 at j=1 the two 2s merge to give
            // [4,1,1,4] and add 4 points, and at j=3 the 4 slides to give [4,1,4,1]. On pass 1 at
            // j=2 the 4 slides to give [4,4,1,1], and no merge happens because pass 1 does not
            // merge. The final loop finds nothing to slide.
            int IndiceX = 0;

            Scambio_ok = false;
            while (IndiceX < NumericUpDown1.Value)
            {

                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 1; j <= 3; j++)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i, j + 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j + 1];
                            Matr2048[i, j + 1] = 1;
                            Scambio_ok = true;
                        }
                        if (IndiceX == 0 || IndiceX == 2)
                        {
                            if (Matr2048[i, j] == Matr2048[i, j + 1] && Matr2048[i, j] > 1)
                            {
                                Matr2048[i, j] = Matr2048[i, j] * 2;
                                Matr2048[i, j + 1] = 1;
                                Punteggio = Punteggio + Matr2048[i, j];
                                Scambio_ok = true;
                                Suono5.Play();
                                System.Windows.Forms.Application.DoEvents();
                                Verifica_Ultima_Potenza(Matr2048[i, j]);

                            }
                        }
                        if (Matr2048[i, j] == 1 && Matr2048[i, j + 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j + 1];
                            Matr2048[i, j + 1] = 1;
                            Scambio_ok = true;
                        }
                    }

                }
                IndiceX++;
            }
            IndiceX = 1;
            while (IndiceX == 1)
            {
                IndiceX = 0;
                // Repeats plain leftward slides until a full scan moves nothing.
                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 1; j <= 3; j++)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i, j + 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j + 1];
                            Matr2048[i, j + 1] = 1;
                            IndiceX = 1;
                            Scambio_ok = true;
                        }
                    }
                }
            }
        }

        //----------------------------------
        //=============================================
        public void Elabora_Matrice4x4_Right(ref int[,] Matr2048)
        {
            // Right mirrors Left: column j, from 4 down to 2, is compared with j-1, so tiles
            // gather towards column 4 under the same pass and merge rules.
            int IndiceX = 0;

            Scambio_ok = false;

            while (IndiceX < NumericUpDown1.Value)
            {

                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 4; j >= 2; j--)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i, j - 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j - 1];
                            Matr2048[i, j - 1] = 1;
                            Scambio_ok = true;
                        }
                        if (IndiceX == 0 || IndiceX == 2)
                        {
                            if (Matr2048[i, j] == Matr2048[i, j - 1] && Matr2048[i, j] > 1)
                            {
                                Matr2048[i, j] = Matr2048[i, j] * 2;
                                Matr2048[i, j - 1] = 1;
                                Punteggio = Punteggio + Matr2048[i, j];
                                Scambio_ok = true;
                                Suono5.Play();
                                System.Windows.Forms.Application.DoEvents();
                                Verifica_Ultima_Potenza(Matr2048[i, j]);

                            }
                        }
                        if (Matr2048[i, j] == 1 && Matr2048[i, j - 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j - 1];
                            Matr2048[i, j - 1] = 1;
                            Scambio_ok = true;
                        }
                    }

                }
                IndiceX++;
            }
            IndiceX = 1;
            while (IndiceX == 1)
            {
                IndiceX = 0;
                // Repeats plain rightward slides until a full scan moves nothing.
                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 4; j >= 2; j--)
                    {
                        if (Matr2048[i, j] == 1 && Matr2048[i, j - 1] > 1)
                        {
                            Matr2048[i, j] = Matr2048[i, j - 1];
                            Matr2048[i, j - 1] = 1;
                            IndiceX = 1;
                            Scambio_ok = true;
                        }
                    }
                }
            }

        }

        //-------------------------------
        //=============================================================
        //funzioni

        public void Inizializza_Matrice2048(ref int[,] Matr2048)
        {

            // Only indices 1 to 4 are set to 1 (empty). Row and column 0 of the 5x5 array are
            // never read or written by the game code.
            for (int i = 1; i <= 4; i++)
            {
                int j = 1;
                while (j <= 4)
                {
                    Matr2048[i, j] = 1;
                    j++;
                }
            }

            // The milestones up to the record's maximum value are marked as reached, so their
            // sound does not play again in a new game.
            switch (Properties.Settings.Default.Max_Valore)
            {
                case 2048: Obiettivi_Punteggio[0] = 0; break;
                case 4096: Obiettivi_Punteggio[0] = 0; Obiettivi_Punteggio[1] = 0; break;
                case 8192: Obiettivi_Punteggio[0] = 0; Obiettivi_Punteggio[1] = 0; Obiettivi_Punteggio[2] = 0; break;
            }
        }

        /// <summary>
        /// Copies only the 4x4 playing area, cell by cell, from the first array into the second.
        /// The direction of the copy is given by the order of the arguments: the undo menu passes
        /// them in the reverse order.
        /// </summary>
        public void Copia_Matrice2048(ref int[,] Matr2048, ref int[,] CopiaMatrice)
        {

            for (int i = 1; i <= 4; i++)
            {
                int j = 1;
                while (j <= 4)
                {
                    CopiaMatrice[i, j] = Matr2048[i, j];
                    j++;
                }
            }
        }

        /// <summary>
        /// Called only after a move that changed nothing. It looks for any empty cell or any two
        /// equal neighbours, across or down, to decide whether some other direction could still
        /// move. Without auto play, a blocked board plays a sound and shows a message. With auto
        /// play, the flags below steer or stop the automatic player.
        /// </summary>
        public void verifica_Mosse(ref int[,] Matr2048)
        {
            System.Windows.Forms.Application.DoEvents();
            bool ritorno = false;
            for (int i = 1; i <= 4; i++)
            {
                for (int j = 1; j <= 4; j++)
                {
                    if (Matr2048[i, j] == 1)
                    {
                        ritorno = true;
                    }
                }
            }
            for (int i = 1; i <= 4; i++)
            {
                for (int j = 1; j <= 3; j++)
                {
                    if (Matr2048[i, j] == Matr2048[i, j + 1]) { ritorno = true; }
                }
            }

            for (int i = 1; i <= 3; i++)
            {


                for (int j = 4; j >= 1; j--)
                {
                    if (Matr2048[i, j] == Matr2048[i + 1, j]) { ritorno = true; }
                }
            }

            if (ritorno == false && AutoOn == false)
            {
                System.Threading.Thread.Sleep(100);
                Suono1.Play();
                System.Windows.Forms.Application.DoEvents();
                System.Windows.Forms.MessageBox.Show(" Non ci sono coppie possibili, Cambia pulsante o Ritenta ");

            }
            else
            {
                if (ritorno == false && AutoOn == true)
                {

                    // Marks auto play as stuck so the automatic loop tries an Up move on its next
                    // 500th round.
                    Mosse_Auto = false;

                    System.Windows.Forms.Application.DoEvents();

                }
                // A direction that did nothing while other moves are still possible also sets the
                // stuck mark.
                if (Scambio_ok == false && AutoOn == true && ritorno == true)
                {
                    Mosse_Auto = false;
                    System.Windows.Forms.Application.DoEvents();

                }
                // Since this runs only when nothing moved, a board with no empty cell and no pair
                // ends auto play here. Button_Auto_Click checks AutoOn after each move.
                if (Scambio_ok == false && AutoOn == true && ritorno == false)
                {
                    AutoOn = false;
                    System.Windows.Forms.Application.DoEvents();

                }
            }

        }



        /// <summary>
        /// Keeps drawing random (row, column) pairs from 1 to 4 until it hits an empty cell, then
        /// places a 2 or a 4 there. It relies on the board having at least one empty cell. When
        /// Stato_eventi is Azzerato, it switches the state to Avviato and goes round once more, so
        /// a new game starts with two tiles; otherwise it places exactly one.
        /// </summary>
        public void Random_Matrice4x4_2048(ref int[,] Matr2048)
        {
            System.Random Randy = new System.Random();
            int[] Tabella1 = { 1, 2, 3, 4 };
            int[] Tabella2 = { 1, 2, 3, 4 };
            int I1 = 0;
            int J1 = 0;
            System.Windows.Forms.Application.DoEvents();
            while (true)
            {
                while (true)
                {
                    I1 = Tabella1[Randy.Next(0, 4)];
                    J1 = Tabella2[Randy.Next(0, 4)];
                    if (Matr2048[I1, J1] == 1)
                    {
                        Matr2048[I1, J1] = Rand_2_4();
                        break;
                    }
                }

                if (Stato_eventi != (int)Stato.Azzerato)
                {
                    break;
                }
                Stato_eventi = (int)Stato.Avviato;
                System.Windows.Forms.Application.DoEvents();
            }

        }

        /// <summary>
        /// Picks from five entries, four of them 2, so a new tile is 2 with 80% probability and 4
        /// with 20%. The seed comes from a new Guid's hash, so calls made in quick succession do
        /// not share a seed.
        /// </summary>
        public int Rand_2_4()
        {
            System.Random Randy = new System.Random(Guid.NewGuid().GetHashCode());
            int[] Tb = { 2, 2, 2, 2, 4 };
            return Tb[Randy.Next(0, 5)];
        }


        /// <summary>
        /// Draws each board cell into its picture box, shows the largest value reached in the side
        /// box, and saves a new record to the application settings when the score beats it. The
        /// ImageList index is log2(value) - 1, so 2 uses index 0 and 2048 uses index 10. A value of
        /// 1 clears the picture, and values not listed leave it unchanged.
        /// </summary>
        public void Visualizza_Immagine_Celle2048(ref int[,] Matr2048)
        {
            string STags = "";
            for (int k = 0; k <= 15; k++)
            {
                // Each box is found by comparing its "row-column" tag with all 16 keys. Changing
                // the tag format in CreaSchema4X4Classic2048 would leave the board blank.
                STags = Convert.ToString(Mat4x4Pict_2048[k].Tag);
                for (int i = 1; i <= 4; i++)
                {
                    for (int j = 1; j <= 4; j++)
                    {
                        string Key = Convert.ToString(i) + "-" + Convert.ToString(j);
                        if (Key == STags)
                        {


                            switch (Matr2048[i, j])
                            {
                                case 1: Mat4x4Pict_2048[k].Image = null; break;
                                case 2: Mat4x4Pict_2048[k].Image = ImageList1.Images[0]; break;
                                case 4: Mat4x4Pict_2048[k].Image = ImageList1.Images[1]; break;
                                case 8: Mat4x4Pict_2048[k].Image = ImageList1.Images[2]; break;
                                case 16: Mat4x4Pict_2048[k].Image = ImageList1.Images[3]; break;
                                case 32: Mat4x4Pict_2048[k].Image = ImageList1.Images[4]; break;
                                case 64: Mat4x4Pict_2048[k].Image = ImageList1.Images[5]; break;
                                case 128: Mat4x4Pict_2048[k].Image = ImageList1.Images[6]; break;
                                case 256: Mat4x4Pict_2048[k].Image = ImageList1.Images[7]; break;
                                case 512: Mat4x4Pict_2048[k].Image = ImageList1.Images[8]; break;
                                case 1024: Mat4x4Pict_2048[k].Image = ImageList1.Images[9]; break;
                                case 2048: Mat4x4Pict_2048[k].Image = ImageList1.Images[10]; break;
                                case 4096: Mat4x4Pict_2048[k].Image = ImageList1.Images[11]; break;
                                case 8192: Mat4x4Pict_2048[k].Image = ImageList1.Images[12]; break;
                            }

                        }
                    }
                }
            }
            switch (Max_Potenza_Raggiunta)
            {
                case 2: PictureBox1.Image = ImageList1.Images[0]; break;
                case 4: PictureBox1.Image = ImageList1.Images[1]; break;
                case 8: PictureBox1.Image = ImageList1.Images[2]; break;
                case 16: PictureBox1.Image = ImageList1.Images[3]; break;
                case 32: PictureBox1.Image = ImageList1.Images[4]; break;
                case 64: PictureBox1.Image = ImageList1.Images[5]; break;
                case 128: PictureBox1.Image = ImageList1.Images[6]; break;
                case 256: PictureBox1.Image = ImageList1.Images[7]; break;
                case 512: PictureBox1.Image = ImageList1.Images[8]; break;
                case 1024: PictureBox1.Image = ImageList1.Images[9]; break;
                case 2048: PictureBox1.Image = ImageList1.Images[10]; break;
                case 4096: PictureBox1.Image = ImageList1.Images[11]; break;
                case 8192: PictureBox1.Image = ImageList1.Images[12]; break;
            }

            // Only a score strictly above the saved record counts, so equalling the record does
            // not overwrite it. The name, move count and largest value are saved with the score.
            int S = Punteggio - Properties.Settings.Default.Record;
            if (S > 0)
            {
                Giocatore = TextBox_Nome.Text;
                Properties.Settings.Default.Record = Punteggio;
                Properties.Settings.Default.Mosse_Rec = mosse;
                Properties.Settings.Default.Nome = Giocatore;
                Properties.Settings.Default.Max_Valore = Max_Potenza_Raggiunta;
                Properties.Settings.Default.Save();
                System.Windows.Forms.Application.DoEvents();

                System.Threading.Thread.Sleep(200);

                // The record sound and the red label appear only the first time the record is
                // beaten in this session. Later improvements are saved without sound.
                if (Nuovo_Record == false)
                {
                    Nuovo_Record = true;
                    Suono2.Play();
                    Label1.ForeColor = System.Drawing.Color.Red;
                    System.Windows.Forms.Application.DoEvents();

                }


            }
            Label1.Text = "Punteggio Record: " + Properties.Settings.Default.Record;
            Label2.Text = "Mosse: " + Properties.Settings.Default.Mosse_Rec;
            Label3.Text = "Record di: " + Properties.Settings.Default.Nome;
            Label4.Text = "Max_Val: " + Properties.Settings.Default.Max_Valore;
            // The status line always shows the live score and move count, while Labels 1 to 4 show
            // the saved record.
            TSLabel_Stato.Text = "Stato: " + "Punteggio " + Punteggio + "   Mosse " + mosse;
            this.Refresh();
            System.Windows.Forms.Application.DoEvents();
        }

        //------------------------------------------------------------
        // Menù principale
        private void AzzeraToolStripMenuItem_Click(System.Object sender, System.EventArgs e)
        {
            // Setting Stato_eventi to Azzerato makes the random placement put two tiles on the new
            // board. The undo copy and its score and move count are reset as well, so an undo
            // cannot bring back the previous game.
            Stato_eventi = (int)Stato.Azzerato; Punteggio = 0; mosse = 0; Max_Potenza_Raggiunta = 2;
            Inizializza_Matrice2048(ref Matrice4x4);
            Random_Matrice4x4_2048(ref Matrice4x4);
            Copia_Matrice2048(ref Matrice4x4, ref Matrice_Back1); Punteggio_Back = 0; Mosse_Back = 0;
            Visualizza_Immagine_Celle2048(ref Matrice4x4);
            Scambio_ok = true;
        }

        /// <summary>
        /// Saves the settings and then ends the whole process with exit code 1.
        /// </summary>
        private void EsciToolStripMenuItem_Click(System.Object sender, System.EventArgs e)
        {
            Properties.Settings.Default.Save();
            System.Environment.Exit(1);
        }



        /// <summary>
        /// Hides this form and opens a new Form2. The form becomes visible again only when the
        /// Visibile setting turns true, which the timer checks every tick.
        /// </summary>
        private void TextBox_Nome_Click(System.Object sender, System.EventArgs e)
        {
            this.Visible = false;
            Form2 Frm = new Form2();
            Frm.Show();
        }
        //
        //=====================================================
        private void Timer1_Tick(System.Object eventSender, System.EventArgs eventArgs)
        {
            // Runs once a second, following the timer's interval. Until the first move it shows
            // the clock time and keeps moving the start time forward, so the elapsed time is
            // measured from the first move.
            if (mosse == 0) { label_Tempo.Visible = false; lblInfo.Text = Convert.ToString(DateTime.Now); Partenza = DateTime.Now; }
            else {

                label_Tempo.Visible = true;
                // The OLE Automation date difference is a number of days. Turning it back into a
                // DateTime gives a value whose time of day is the elapsed time, for example
                // 0:01:30 after 90 seconds.
                Tempo = System.DateTime.FromOADate(System.DateTime.Now.ToOADate() - Partenza.ToOADate());
                lblInfo.Text = Convert.ToString(Tempo);
            }

            // A setting value other than "Giocatore" is copied into the name box once and then
            // reset to "Giocatore", so each new value is taken only one time.
            if (Properties.Settings.Default.Giocatore != "Giocatore")
            {
                TextBox_Nome.Text = Properties.Settings.Default.Giocatore;
                Properties.Settings.Default.Giocatore = "Giocatore";

            }
            // Shows the form again when the Visibile setting is true, then clears the setting so
            // the form is shown only once per request.
            if (Properties.Settings.Default.Visibile == true)
            {
                this.Visible = true;
                Properties.Settings.Default.Visibile = false;
            }

        }

        //==================================

        private void Button_Auto_Click(System.Object sender, System.EventArgs e)
        {
            // Plays up to 3000 rounds of Down, Left, Down, Left, adding Right every 10th round and
            // Up every 500th round when the stuck mark is set. AutoOn is checked after each move,
            // so the Stop button or a blocked board ends the loop at the next check. The DoEvents
            // calls are what let the Stop click run while this loop is executing.
            AutoOn = true;

            for (int i = 1; i <= 3000; i++)
            {
                if (AutoOn == false) { return; }
                System.Windows.Forms.Application.DoEvents();

                But_Down_Click(But_Down, new System.EventArgs());
                if (AutoOn == false) { return; }
                System.Windows.Forms.Application.DoEvents();
                But_L_Click(But_L, new System.EventArgs());
                if (AutoOn == false) { return; }
                System.Windows.Forms.Application.DoEvents();
                But_Down_Click(But_Down, new System.EventArgs());
                if (AutoOn == false) { return; }
                System.Windows.Forms.Application.DoEvents();
                But_L_Click(But_L, new System.EventArgs());
                if (AutoOn == false) { return; }

                if (i % 10 == 0)
                {
                    But_R_Click(But_R, new System.EventArgs());
                }
                if (AutoOn == false) { return; }

                // Clears the stuck mark before trying Up. With i % 500, the rescue can happen at
                // most 6 times in 3000 rounds.
                if (Mosse_Auto == false && i % 500 == 0)
                {
                    Mosse_Auto = true;
                    But_UP_Click(But_UP, new System.EventArgs());
                    System.Windows.Forms.Application.DoEvents();

                }
            }
            AutoOn = false;
        }

        private void Butt_Stop_Click(System.Object sender, System.EventArgs e)
        {
            // Only clears the flag. The automatic loop stops at its next AutoOn check, after the
            // move that is running finishes.
            AutoOn = false;

            System.Windows.Forms.Application.DoEvents();
        }



        //------------------------------------------------------------------------------

    }
}
