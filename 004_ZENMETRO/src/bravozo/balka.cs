/*
 * Checks whether a thickness search can run on the form and, if it can, lowers Text1[0] one
 * thousandth at a time, rerunning the cmdrasch[1] click handler at each step. i_tpr counts the
 * steps that pass the colour and qa0 checks. iogne records the outcome: 0 when a precondition
 * fails, 2 when errtg is unchecked, 3 while the search runs and 1 when it ends. Text1[0] and
 * Text1[17] are overwritten for the search and restored from saved copies afterwards.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace bravozo
{
    internal partial class balka : Form
    {
        private void ogne1()
        {
            // Any one of these terms sets iogne to 0, including Text1[0] outside 0.04 to 0.2 or
            // Text1[25] above 50 times Text1[0]; the non-short-circuit | evaluates every term.
            if ((Operators.CompareString(Interaction.Command(), "", false) != 0) | (kpod == 1) | !_Toolbar4_Button1.Checked | (Conversion.Val(Text1[8].Text) != 0d) | (Operators.CompareString(Command4.Text, "Плита", false) != 0) | (kfw != 9960) | (Module1.ktra == 1) | (Conversion.Val(Text1[0].Text) < 0.04) | (Conversion.Val(Text1[0].Text) > 0.2) | (Conversion.Val(Text1[25].Text) > (Conversion.Val(Text1[0].Text) * 50d)))
            {
                iogne = 0;
            }
            else if (!errtg.Checked)
            {
                iogne = 2;
            }
            else
            {
                iogne = 3;
                // Thickness in thousandths, so 0.12 becomes 120; the range check above keeps it
                // between 40 and 200, so the checked short cast holds it.
                short thickness = checked((short)System.Math.Round(Conversion.Val(Text1[0].Text) * 1000d));
                short minz;
                short mnvrprtz;
                short mnprogibz;
                // During the search Text1[17] holds its value divided by kprklkf1 and multiplied
                // by Text1[28], formatted with no decimals; 100, 2 and 3 give 150.
                double scaledValue = ((Conversion.Val(Text1[17].Text) / Conversion.Val(kprklkf1.Text)) * Conversion.Val(Text1[28].Text));
                string savedThickness = Text1[0].Text;
                string savedText17 = Text1[17].Text;
                Text1[17].Text = Strings.Format((object)scaledValue, "0");
                // The three options are recorded first, so the handlers of the checked ones run
                // once before the loop and once again after it.
                if (efr.Checked)
                {
                    minz = 1;
                }
                else
                {
                    minz = 0;
                }
                if (mnvrprt.Checked)
                {
                    mnvrprtz = 1;
                }
                else
                {
                    mnvrprtz = 0;
                }
                if (mn_progib[0].Checked)
                {
                    mnprogibz = 1;
                }
                else
                {
                    mnprogibz = 0;
                }
                if (minz == 1)
                {
                    efr_Click(efr, new EventArgs());
                }
                if (mnprogibz == 1)
                {
                    mn_progib_Click(mn_progib[0], new EventArgs());
                }
                if (mnvrprtz == 1)
                {
                    mnvrprt_Click(mnvrprt, new EventArgs());
                }
                i_tpr = 0;
                // The search starts one step below the current value and stops at half of it: 120
                // runs from 119 down to 60, setting Text1[0] to 0.119 through 0.06.
                short first = checked((short)(thickness - 1));
                short last = checked((short)System.Math.Round(thickness / 2d));
                for (short step = first; step >= last; step = checked((short)(step - 1)))
                {
                    Text1[0].Text = Strings.Format((object)(step / 1000d), "0.0##");
                    cmdrasch_Click(cmdrasch[1], new EventArgs());
                    // The loop stops on the red Text8 colour combinations, on qa0 reaching qar, or
                    // when Text8[1] shows a colour other than 14737632 and red.
                    if (((ColorTranslator.ToOle(Text8[0].BackColor) == 14737632) && (ColorTranslator.ToOle(Text8[1].BackColor) == ColorTranslator.ToOle(Color.Red))) || (ColorTranslator.ToOle(Text8[0].BackColor) == ColorTranslator.ToOle(Color.Red)))
                    {
                        break;
                    }
                    if (qa0 >= qar)
                    {
                        break;
                    }
                    if ((ColorTranslator.ToOle(Text8[1].BackColor) != 14737632) && (ColorTranslator.ToOle(Text8[1].BackColor) != ColorTranslator.ToOle(Color.Red)))
                    {
                        break;
                    }
                    i_tpr = checked((short)(i_tpr + 1));
                }
                if (minz == 1)
                {
                    efr_Click(efr, new EventArgs());
                }
                if (mnvrprtz == 1)
                {
                    mnvrprt_Click(mnvrprt, new EventArgs());
                }
                if (mnprogibz == 1)
                {
                    mn_progib_Click(mn_progib[0], new EventArgs());
                }
                // The saved strings put the form's inputs back, and iogne 1 marks the search as
                // finished.
                Text1[0].Text = savedThickness;
                Text1[17].Text = savedText17;
                iogne = 1;
            }
        }
    }
}
