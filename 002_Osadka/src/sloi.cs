using System.Drawing;
using System.Windows.Forms;
using Osadka.My;

namespace Osadka
{
    // The soil-layer table that Form1.Command16 fills, one row a layer under the header row.
    // Form1 stays disabled while it is open.
    internal class sloi : Form
    {
        public AxMSFlexGridLib.AxMSFlexGrid ms1;

        public sloi()
        {
            ms1 = new AxMSFlexGridLib.AxMSFlexGrid();
            ms1.Dock = DockStyle.Fill;
            ms1.Cols = 12;
            string[] headers = { "№", "Грунт", "h, м", "E", "γ", "φ", "ν", "Торф", "Ee", "φI", "cI", "nI" };
            ms1.Row = 0;
            for (int i = 0; i < headers.Length; i++)
            {
                ms1.Col = i;
                ms1.Text = headers[i];
            }
            ms1.Row = 1;
            ms1.Col = 1;
            Controls.Add(ms1);
            ClientSize = new Size(12 * 64 + 4, 200);
            Text = "Грунтовые слои";
            FormClosed += (sender, e) => MyProject.Forms.Form1.Enabled = true;
        }
    }
}
