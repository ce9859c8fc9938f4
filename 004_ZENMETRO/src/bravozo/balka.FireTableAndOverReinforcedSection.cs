/*
 * Bilinear table interpolation and two concrete-beam section checks, all reading and writing
 * shared fields of the balka form. sub_3939 finds the 100-wide band that holds qtpr and the row
 * pair in column 11 that brackets qzslr, then interpolates inyst1 in both directions. nemetal
 * computes a compressed-zone height when qrx/qh0 exceeds qsr. nemetal1 reports a failed section.
 * Both append to the Form3.R1 report only when kot is 1, while their Text5 lines have their own
 * conditions.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows.Forms;

namespace bravozo
{
	internal partial class balka : Form
	{
		/// <summary>
		/// Interpolates inyst1 at (qtpr, qzslr) and overwrites i1_trans, so the next call indexes a
		/// different first dimension. If no band or row pair matches, it returns with i1_trans
		/// unchanged.
		/// </summary>
		private void sub_3939()
		{
			// With any isluch other than 1 or 2, qzslr keeps its earlier value.
			if (isluch == 1)
			{
				qzslr = (float)(Conversion.Val(Text1[20].Text) * 10.0);
			}
			if (isluch == 2)
			{
				qzslr = i_tpr;
			}
			// Because of checked, integer overflow in the index and step arithmetic throws an
			// exception instead of wrapping around.
			checked
			{
				int step = 0;
				do
				{
					// Bands are [0,100), [100,200) and so on. For example, qtpr = 250 selects step
					// 200, which reads columns 2 and 3.
					if (qtpr >= step & qtpr < step + 100)
					{
						int row = 1;
						do
						{
							// Column 11 holds the qzslr breakpoints for rows 1 to 6. Only the
							// first bracketing row pair is used.
							if (qzslr >= inyst1[i1_trans, row, 11] & qzslr < inyst1[i1_trans, row + 1, 11])
							{
								int low = inyst1[i1_trans, row, (int)Math.Round(step / 100.0)];
								int high = inyst1[i1_trans, row + 1, (int)Math.Round(step / 100.0)];
								// Linear interpolation between the two rows. For example, with low
								// 10, high 20 and qzslr halfway between the breakpoints, the
								// result is 15. The breakpoint gap is cast to short before the
								// division.
								low = (int)Math.Round((double)(float)(low + (high - low) * (qzslr - inyst1[i1_trans, row, 11]) / unchecked((short)(inyst1[i1_trans, row + 1, 11] - inyst1[i1_trans, row, 11]))));
								int lowNext = inyst1[i1_trans, row, (int)Math.Round(step / 100.0 + 1.0)];
								int highNext = inyst1[i1_trans, row + 1, (int)Math.Round(step / 100.0 + 1.0)];
								lowNext = (int)Math.Round((double)(float)(lowNext + (highNext - lowNext) * (qzslr - inyst1[i1_trans, row, 11]) / unchecked((short)(inyst1[i1_trans, row + 1, 11] - inyst1[i1_trans, row, 11]))));
								// Interpolates across the band. With qtpr = 250 the weight is 0.5,
								// so the result is the midpoint of low and lowNext, rounded to
								// short.
								i1_trans = (short)Math.Round((double)(float)(low + (lowNext - low) * (qtpr - step) / 100f));
								return;
							}
							row = row + 1;
						}
						while (row <= 5);
					}
					step = step + 100;
				}
				while (step <= 1000);
			}
		}

		private void nemetal()
		{
			// Runs only when ktra is 1 and the relative compressed-zone height qrx/qh0 is above
			// qsr. Otherwise qrx3 stays as it was.
			if (Module1.ktra == 1 & qrx / qh0 > qsr)
			{
				double ratio;
				double eb2 = qrb / Conversion.Val(hthy[2].Text);
				ratio = Module1.les / eb2;
				double mf = qfaf / qb / qh0;
				// Positive root of X² + mf·a2·h0·X − mf·a2·k·h0² = 0, where k is the value of
				// hthy[4].
				qrx3 = Math.Sqrt(Math.Pow(0.5 * mf * ratio * qh0, 2.0) + mf * ratio * Conversion.Val(hthy[4].Text) * Math.Pow(qh0, 2.0)) - 0.5 * mf * ratio * qh0;
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Eb2 = Rb/" + Strings.Format(Conversion.Val(hthy[2].Text), "0.0000") + " = " + Strings.Format(eb2, "0") + "кг/см2" + s13;
				}
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "a2 = Es/Eb2 = " + Strings.Format(ratio, "0.000##") + s13;
				}
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "mf = As/b/h0 = " + Strings.Format(mf, "0.000##") + s13;
				}
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "При X/h0>Er проверку прочности выполняем по формуле 8.4, подставив в формулу значение Х, вычисленное по формуле (6.7а) СП 295.1325800.2017:" + s13;
				}
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Х = корень((0.5*mf*a2*h0*h0)^2+mf*a2*" + Strings.Format(Conversion.Val(hthy[4].Text), "0.0000") + "*h0*h0)-0.5*mf*a2*h0" + s13;
				}
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Высота сжатой зоны сечения для расчета Mult, Х = " + Strings.Format(qrx3, "0.0####") + "см" + s13;
				}
				// Text5 gets the result even when the report is off.
				Text5.Text = Text5.Text + "Высота сжатой зоны сечения для расчета Mult, Х = " + Strings.Format(qrx3, "0.0####") + "см" + s13;
			}
		}

		/// <summary>
		/// Reports that the section's limit is exceeded. The wording depends on ktra: when ktra is
		/// 0, the message also offers adding compressed reinforcement.
		/// </summary>
		private void nemetal1()
		{
			if (Module1.ktra == 0)
			{
				// The message box is suppressed when kpod is 1, when command-line arguments are
				// present, or when ivn is 1. Showing it also clears kta.
				if (!(kpod == 1) & Operators.CompareString(Interaction.Command().ToString(), "", false) == 0 & ivn == 0)
				{
					Interaction.MsgBox("Предельная работа сечения - Ам >= Ar, требуется сжатая арматура. Необходима установка сжатой арматуры или увеличение размеров сечения или класса бетона", MsgBoxStyle.Critical, "Неудовлетворительный результат  " + ssoob);
					kta = 0;
				}
				if (kot == 1 & Operators.CompareString(Interaction.Command().ToString(), "", false) == 0 & ivn == 0)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Предельная работа сечения - Aм >= Ar, требуется сжатая арматура. Необходима установка сжатой арматуры или увеличение размеров сечения или класса бетона !" + s13;
				}
			}
			else
			{
				if (!(kpod == 1) & Operators.CompareString(Interaction.Command().ToString(), "", false) == 0 & ivn == 0)
				{
					Interaction.MsgBox("Предельная работа сечения - Ам >= Ar, требуется сжатая арматура. Необходимо увеличение размеров сечения или класса бетона", MsgBoxStyle.Critical, "Неудовлетворительный результат  " + ssoob);
					kta = 0;
				}
				if (kot == 1 & Operators.CompareString(Interaction.Command().ToString(), "", false) == 0 & ivn == 0)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Предельная работа сечения - Aм >= Ar, требуется сжатая арматура. Необходимо увеличение размеров сечения или класса бетона !" + s13;
				}
			}
			// This is the shorter message for runs with command-line arguments or with ivn equal
			// to 1. It is the only wording that reaches Text5.
			if (kot == 1 & (!(Operators.CompareString(Interaction.Command().ToString(), "", false) == 0) | ivn == 1))
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" + s13;
			}
			if (!(Operators.CompareString(Interaction.Command().ToString(), "", false) == 0) | ivn == 1)
			{
				Text5.Text = Text5.Text + "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" + s13;
			}
		}
	}
}
