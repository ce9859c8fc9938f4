using System.Drawing;
using System.Windows.Forms;
using Osadka.My;

namespace Osadka
{
    // The neighbouring (influencing) foundations. Form1.edwdfv_Click writes the base of the
    // current foundation, in mm, into row 1 of MS1 before it shows the form, and stays disabled
    // while it is open. Text2 "0" keeps the length in column 0; Text5 is set by Form1.
    internal class sosed : Form
    {
        public AxMSFlexGridLib.AxMSFlexGrid MS1;
        public TextBox Text2;
        public TextBox Text5;

        public sosed()
        {
            MS1 = new AxMSFlexGridLib.AxMSFlexGrid();
            MS1.Dock = DockStyle.Fill;
            MS1.Row = 0;
            MS1.Col = 0;
            MS1.Text = "a, мм";
            MS1.Col = 1;
            MS1.Text = "b, мм";
            MS1.Row = 1;
            Text2 = new TextBox();
            Text2.Text = "0";
            Text2.Visible = false;
            Text5 = new TextBox();
            Text5.Visible = false;
            Controls.Add(MS1);
            Controls.Add(Text2);
            Controls.Add(Text5);
            ClientSize = new Size(200, 80);
            Text = "Влияющие фундаменты";
            FormClosed += (sender, e) => MyProject.Forms.Form1.Enabled = true;
        }
    }
}
