using System;
using System.Drawing;
using System.Windows.Forms;

namespace _2048__the_Game
{
    /// <summary>
    /// Player-name form. OK leaves the typed name in Settings.Giocatore; OK, Cancel or closing the
    /// window sets Settings.Visibile. Form1's Timer1_Tick takes both from there.
    /// </summary>
    public class Form2 : Form
    {
        internal TextBox UsernameTextBox = new TextBox { Location = new Point(12, 12), Size = new Size(200, 20) };
        internal Button OK = new Button { Text = "OK", Location = new Point(12, 44) };
        internal Button Cancel = new Button { Text = "Cancel", Location = new Point(137, 44) };

        public Form2()
        {
            Text = "Nome_Giocatore";
            ClientSize = new Size(224, 80);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            Controls.AddRange(new Control[] { UsernameTextBox, OK, Cancel });
            AcceptButton = OK;
            CancelButton = Cancel;
            OK.Click += OK_Click;
            Cancel.Click += (sender, e) => Close();
            FormClosed += (sender, e) => Properties.Settings.Default.Visibile = true;
        }

        private void OK_Click(object sender, EventArgs e)
        {
            Properties.Settings.Default.Giocatore = UsernameTextBox.Text;
            Close();
        }
    }
}
