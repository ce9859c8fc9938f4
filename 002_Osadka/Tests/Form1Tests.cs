/*
 * Drives Form1 through its buttons, menu items, check box and typed keys, then checks what
 * results: the layer grid in sloi, the foundation grid in sosed, the pile list in Combo4, and the
 * lock that the key entry sets. Modal prompts are answered through Dialogs.Answer, and the tests
 * compare the captions it returns. All tests share the application's open forms, so parallel runs
 * are switched off for the assembly.
 */
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Osadka.My;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Osadka.Tests
{
    /// <summary>
    /// xUnit builds a new instance for each test, so each test shows the form first and disposes
    /// every open form after it.
    /// </summary>
    public class Form1Tests : System.IDisposable
    {
        private readonly Form1 f = MyProject.Forms.Form1;

        public Form1Tests()
        {
            f.Show();
        }

        public void Dispose()
        {
            // ToList copies the list first, because disposing a form removes it from
            // Application.OpenForms while the loop runs.
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
            {
                form.Dispose();
            }
        }

        /// <summary>
        /// Text reads the grid's current cell, so each column is selected in turn. The grid is left
        /// on the last column of that row.
        /// </summary>
        private static string[] Cells(AxMSFlexGridLib.AxMSFlexGrid grid, int row, int cols)
        {
            grid.Row = row;
            return Enumerable.Range(0, cols).Select(col => { grid.Col = col; return grid.Text; }).ToArray();
        }

        // The WM_CHAR message of each key, as a keystroke in the focused box sends it: SendKeys
        // reaches no window here, as none is active without a window manager.
        private static void Type(Control box, string keys)
        {
            var wndProc = typeof(Control).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance);
            foreach (char key in keys)
            {
                // WndProc is protected, so it is called through reflection. The character code
                // goes in wParam, and lParam is zero.
                wndProc.Invoke(box, new object[] { Message.Create(box.Handle, 0x0102, (System.IntPtr) key, System.IntPtr.Zero) });
            }
        }

        [Fact]
        public void LayerTableShowsTheEnteredLayers()
        {
            // With no layers entered, the table button shows only this box, and Form1 stays
            // enabled.
            Assert.Equal(new[] { "Грунтовые слои" }, Dialogs.Answer(f.Command16.PerformClick));
            Assert.True(f.Enabled);

            // A name, then the nine values in the order of Command1_Click's prompts. "1,5" and
            // "2,5" show that a comma is read as a point.
            Dialogs.Answer(f.Command1.PerformClick, "Sand", "1,5", "2000", "1.85", "30", "0.3", "0", "28", "0.1", "0.5");
            Dialogs.Answer(f.Command1.PerformClick, "Clay", "2", "1500", "1.95", "18", "0.35", "7500", "16", "2,5", "0.4");
            Dialogs.Answer(f.Command1.PerformClick, "Loam", "3.25", "1800", "1.9", "22", "0.33", "0", "20", "1.8", "0.45");
            f.Command16.PerformClick();

            sloi table = MyProject.Forms.sloi;
            Assert.True(table.Visible);
            Assert.False(f.Enabled);
            // One header row plus the three layers.
            Assert.Equal(4, table.ms1.Rows);
            // Column 7, "Нет", is the peat mark, so the nine values fill columns 2–6 and 8–11.
            Assert.Equal(new[] { " 1", "Sand", "1.5", "2000", "1.85", "30.0", "0.3", "Нет", "0", "28.0", "0.1", "0.5" }, Cells(table.ms1, 1, 12));
            Assert.Equal(new[] { " 2", "Clay", "2.0", "1500", "1.95", "18.0", "0.35", "Нет", "7500", "16.0", "2.5", "0.4" }, Cells(table.ms1, 2, 12));
            // Cells left the grid on row 2, which has this colour. Row 1, selected next, is white.
            Assert.Equal(ColorTranslator.FromOle(0xC0FFFF), table.ms1.CellBackColor);
            table.ms1.Row = 1;
            Assert.Equal(Color.White, table.ms1.CellBackColor);
            Assert.Equal("Loam", Cells(table.ms1, 3, 2)[1]);

            table.Close();
            Assert.True(f.Enabled);
        }

        [Fact]
        public void PeatDepthMarksTheLayerThatHoldsIt()
        {
            Dialogs.Answer(f.Command1.PerformClick, "Sand", "1.5", "2000", "1.85", "30", "0.3", "0", "28", "0.1", "0.5");
            Dialogs.Answer(f.Command1.PerformClick, "Peat", "2", "500", "1.1", "10", "0.4", "0", "8", "0.1", "0.5");
            // Opens the table, reads the peat-mark column of both layers, and closes the table
            // again.
            System.Func<string[]> marks = () =>
            {
                f.Command16.PerformClick();
                sloi table = MyProject.Forms.sloi;
                string[] column = { Cells(table.ms1, 1, 8)[7], Cells(table.ms1, 2, 8)[7] };
                table.Close();
                return column;
            };

            // A tick sets CheckState, as a click does: Mono raises CheckStateChanged for that alone.
            Assert.Equal(new[] { "Слои торфа" }, Dialogs.Answer(() => f.Check3.CheckState = CheckState.Checked, ""));
            // A blank first reply ends the depth list with no depths, so neither layer is marked.
            Assert.Equal(new[] { "Нет", "Нет" }, marks());

            // Unticking first lets the next tick register as a change. The handler returns at once
            // on an unticked box.
            f.Check3.Checked = false;
            Assert.Equal(new[] { "Слои торфа", "Слои торфа" }, Dialogs.Answer(() => f.Check3.CheckState = CheckState.Checked, "2,0", ""));
            // A depth of 2.0 m lies below the 1.5 m sand, within the peat layer, which reaches 3.5
            // m.
            Assert.Equal(new[] { "Нет", "Да" }, marks());
        }

        [Fact]
        public void InfluencingPilesAreAddedAndDeleted()
        {
            // Per the Designer labels, Text1[9] is the pile side and Text1[17] the number of piles
            // in the group.
            f.Text1[9].Text = "0.3";
            f.Text1[17].Text = "3";

            // The offset 0,2 draws an error box after its prompt, and nothing is added.
            Assert.Equal(new[] { "Привязка a", "Ошибка" }, Dialogs.Answer(f.Command17.PerformClick, "0,2"));
            Assert.Empty(f.Combo4.Items);

            // Each pile asks for offset a, then load N. The list shows -35 as 35.0.
            Dialogs.Answer(f.Command17.PerformClick, "1,25", "-35");
            Dialogs.Answer(f.Command17.PerformClick, "0.9", "12.5");
            Assert.Equal(new[] { "1.25(a)_35.0(N)", "0.9(a)_12.5(N)" }, f.Combo4.Items.Cast<string>());
            Assert.Equal("Влияющие сваи ( 2):", f.Label34.Text);
            // Two influencing piles are the most for a group of three.
            Assert.Equal(new[] { "Ошибка" }, Dialogs.Answer(f.Command17.PerformClick));

            // Deleting the selected first pile leaves the second, and the count follows.
            f.Combo4.SelectedIndex = 0;
            f.Command3.PerformClick();
            Assert.Equal(new[] { "0.9(a)_12.5(N)" }, f.Combo4.Items.Cast<string>());
            Assert.Equal("Влияющие сваи ( 1):", f.Label34.Text);
        }

        [Fact]
        public void NeighbouringFoundationsGetTheBaseInMillimetres()
        {
            // Text1[2] is the length l and Text1[0] the width b, both in m.
            f.Text1[2].Text = "2.4";
            f.Text1[0].Text = "1.8";
            f.edwdfv.PerformClick();
            sosed form = MyProject.Forms.sosed;
            Assert.True(form.Visible);
            Assert.False(f.Enabled);
            // Row 1 holds l and b in mm, so 2.4 m gives 2400.
            Assert.Equal(new[] { "2400", "1800" }, Cells(form.MS1, 1, 2));
            form.Close();
            Assert.True(f.Enabled);

            // With sosed's Text2 at 1, the next opening lists b before l.
            MyProject.Forms.sosed.Text2.Text = "1";
            f.edwdfv.PerformClick();
            Assert.Equal(new[] { "1800", "2400" }, Cells(MyProject.Forms.sosed.MS1, 1, 2));
        }

        [Fact]
        public void NeighbouringFoundationsRefuseACircleAndAnUncalculatedPileCap()
        {
            f.Text1[2].Text = "2.4";
            f.Text1[0].Text = "1.8";
            // Command2 toggles the base to "Круглый", which is refused. Toggling it back and
            // setting "Ростверк" with qll and qdd at zero is refused too.
            f.Command2.PerformClick();
            Assert.Equal(new[] { "Влияющие фундаменты" }, Dialogs.Answer(f.edwdfv.PerformClick));
            f.Command2.PerformClick();
            f.Command7.PerformClick();
            Assert.Equal(new[] { "Влияющие фундаменты" }, Dialogs.Answer(f.edwdfv.PerformClick));
            Assert.True(f.Enabled);

            // Once qll and qdd are set, the grid takes them in mm instead of l and b.
            f.qll = 3.05;
            f.qdd = 2.1;
            f.edwdfv.PerformClick();
            Assert.Equal(new[] { "3050", "2100" }, Cells(MyProject.Forms.sosed.MS1, 1, 2));
        }

        [Fact]
        public void TypedKeyIsRefusedAndLocksTheFormUntilItsCountEnds()
        {
            // kl is hidden first, so its later Available shows that the check showed it again.
            f.kl.Visible = false;
            Type(f.Text15, "12345678");
            Assert.Equal("12345678", f.Text15.Text);
            Assert.Equal("12345678", f.sys6);
            // One millisecond per tick keeps the countdown short.
            f.Timer10.Interval = 1;
            f.Command29.PerformClick();
            Assert.False(f.Frame1.Enabled);
            Assert.False(f.mnufile.Available);
            // The typed key reaches Timer2_Tick and yyy, which refuse it and show the key menu
            // again; the registration step never starts.
            Assert.True(f.kl.Available);
            Assert.False(f.Timer4.Enabled);

            // DoEvents lets Timer10's ticks run until the timer stops itself, for at most 10 s.
            var clock = System.Diagnostics.Stopwatch.StartNew();
            while (f.Timer10.Enabled && clock.ElapsedMilliseconds < 10000)
            {
                Application.DoEvents();
            }
            Assert.True(f.Frame1.Enabled && f.Frame5.Enabled);
            Assert.True(f.mnufile.Available && f.owehoiqw.Available);
            // The menu items without text are left out, so only these four named items are listed.
            Assert.Equal(new[] { "Файл", "Влияющие фундаменты", "Справка", "Ключ" },
                f.MainMenu1.Items.Cast<ToolStripItem>().Where(i => i.Available && !string.IsNullOrEmpty(i.Text)).Select(i => i.Text));
        }
    }
}
