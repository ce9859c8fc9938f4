using System.Windows.Forms;

namespace Osadka
{
    // The depths of the peat layers, in m, in column 1 of ms1; Form1.Command16 marks each soil
    // layer that holds one of them.
    internal class sloi1 : Form
    {
        public AxMSFlexGridLib.AxMSFlexGrid ms1;

        public sloi1()
        {
            ms1 = new AxMSFlexGridLib.AxMSFlexGrid();
            ms1.Dock = DockStyle.Fill;
            ms1.Row = 0;
            ms1.Col = 0;
            ms1.Text = "№";
            ms1.Col = 1;
            ms1.Text = "Глубина, м";
            // No depth until Form1.Check3 is ticked: a blank row would read as depth 0.
            ms1.Rows = 1;
            Controls.Add(ms1);
            Text = "Слои торфа";
        }
    }
}
