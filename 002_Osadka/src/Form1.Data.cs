using System;
using Microsoft.VisualBasic;
using Osadka.My;

namespace Osadka
{
    internal partial class Form1
    {
        // The soil layers, numbered from 1: ksl of them, the name of layer i in Combo1 item i-1.
        private short ksl;
        private short kkr;
        private double[] qh = new double[1], qe = new double[1], qy = new double[1], qf = new double[1], qv = new double[1],
            qev = new double[1], qf_1 = new double[1], qc_1 = new double[1], qn_1 = new double[1];
        // The base of the conditional foundation of a pile cap, in m, from its settlement calculation.
        internal double qll, qdd;
        private string ss;
        private string s11sys, sys5, sys8, sys9;
        // The code typed into Text15 (Text15_KeyPress), that Command29 reads.
        internal string sys6;
        private short dott;
        private double dsys2, dsys3;

        // Adds a soil layer through prompts, as Command17 adds a pile: the name, then the values
        // in the order of the layer table. An empty reply, including Cancel, adds nothing.
        private void Command1_Click(object eventSender, EventArgs eventArgs)
        {
            string name = Interaction.InputBox("Задайте наименование грунта слоя" + Conversion.Str(ksl + 1) + ":", "Грунтовый слой");
            if (name == "")
            {
                return;
            }
            string[] prompts = { "толщину слоя h, м", "модуль деформации E", "удельный вес γ", "угол внутреннего трения φ",
                "коэффициент Пуассона ν", "модуль деформации Ee", "угол внутреннего трения φI", "удельное сцепление cI", "nI" };
            double[] values = new double[prompts.Length];
            for (int i = 0; i < prompts.Length; i++)
            {
                ss = Interaction.InputBox("Задайте " + prompts[i] + ":", name);
                if (ss == "")
                {
                    return;
                }
                // A comma is turned into a point before Val, as in Command17.
                values[i] = Conversion.Val(ss.Replace(",", "."));
            }
            ksl = (short) (ksl + 1);
            qh = Add(qh, values[0]);
            qe = Add(qe, values[1]);
            qy = Add(qy, values[2]);
            qf = Add(qf, values[3]);
            qv = Add(qv, values[4]);
            qev = Add(qev, values[5]);
            qf_1 = Add(qf_1, values[6]);
            qc_1 = Add(qc_1, values[7]);
            qn_1 = Add(qn_1, values[8]);
            Combo1.Items.Add(name);
            Combo1.SelectedIndex = ksl - 1;
        }

        private static double[] Add(double[] values, double value)
        {
            Array.Resize(ref values, values.Length + 1);
            values[values.Length - 1] = value;
            return values;
        }

        // Ticking Check3 asks for the depths of the peat layers, in m, one at a time as Command1
        // asks for a layer's values, and lists them in sloi1's grid in place of the earlier ones,
        // for Command16 to mark the soil layers that hold them. An empty reply, including Cancel,
        // ends the list.
        private void Check3_CheckStateChanged(object eventSender, EventArgs eventArgs)
        {
            if (!Check3.Checked)
            {
                return;
            }
            AxMSFlexGridLib.AxMSFlexGrid depths = MyProject.Forms.sloi1.ms1;
            depths.Rows = 1;
            while (true)
            {
                ss = Interaction.InputBox("Задайте глубину слоя торфа" + Conversion.Str(depths.Rows) + ", м:", "Слои торфа");
                if (ss == "")
                {
                    return;
                }
                depths.Rows = depths.Rows + 1;
                depths.Row = depths.Rows - 1;
                depths.Col = 0;
                depths.Text = Conversion.Str(depths.Row);
                depths.Col = 1;
                // A comma is turned into a point before Val, as in Command1.
                depths.Text = Conversion.Str(Conversion.Val(ss.Replace(",", ".")));
            }
        }

        // The captions that edwdfv_Click tests: the shape of the base, and a pile cap or not.
        private void Command2_Click(object eventSender, EventArgs eventArgs)
        {
            Command2.Text = Command2.Text == "Круглый" ? "Прямоугольный" : "Круглый";
        }

        private void Command7_Click(object eventSender, EventArgs eventArgs)
        {
            Command7.Text = Command7.Text == "Ростверк" ? "Фундамент" : "Ростверк";
        }
    }
}
