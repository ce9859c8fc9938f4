/*
 * Moves beam section data between this form and the obrovik form, and limits the anchorage length
 * qls. obrovik_sv writes the section sizes, force values and, outside one mode, a grid of bar
 * coordinates into obrovik. It then signals that form through Text10, waits for a reply and turns
 * the reply into ssvaya and qsvon. ls_ls and ls_ls1 cap qls first at 40 or 20 times qrdn and then
 * at 40 or 20, logging each check. ch3jk sets ikons from Combo6 and the st12 table, and chist
 * resets st14 entries whose second index is 6 to 12.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using AxMSFlexGridLib;
using Microsoft.VisualBasic.Compatibility.VB6;
using Microsoft;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using VB = Microsoft.VisualBasic;

namespace bravozo
{
	internal partial class balka
	{
		private void obrovik_sv()
		{
			// The mode iarm_sva 1 with i_kvbur 2 sends toolbar item 6 and the single value
			// i_bur_d_obrovik. Any other combination sends item 1 and the sizes Text1[0] and
			// Text1[1] times 1000, so 0.4 is sent as "400".
			if (Module1.iarm_sva == 1 & Module1.i_kvbur == 2)
			{
				((ToolStripButton) My.MyProject.Forms.obrovik.Toolbar1.Items[6]).Checked = true;
				My.MyProject.Forms.obrovik.Text5[4].Text = VB.Strings.Format(Module1.i_bur_d_obrovik, "0");
			}
			else
			{
				((ToolStripButton) My.MyProject.Forms.obrovik.Toolbar1.Items[1]).Checked = true;
				My.MyProject.Forms.obrovik.t1.Text = VB.Strings.Format(Conversion.Val(Text1[0].Text) * 1000d, "0");
				My.MyProject.Forms.obrovik.t2.Text = VB.Strings.Format(Conversion.Val(Text1[1].Text) * 1000d, "0");
			}
			My.MyProject.Forms.obrovik.t3.Text = VB.Strings.Format(jndm_p / 1000f, "0.0##");
			// With iarm_sva 0, is2 of 2 or less picks jndm_mx0 and a larger is2 picks jndm_mx1.
			// Any other iarm_sva sends nsvmx and nsvmy with up to five decimals.
			if (Module1.iarm_sva == 0)
			{
				if (is2 <= 2)
				{
					My.MyProject.Forms.obrovik.Text1.Text = VB.Strings.Format(jndm_mx0, "0.0##");
				}
				if (is2 > 2)
				{
					My.MyProject.Forms.obrovik.Text1.Text = VB.Strings.Format(jndm_mx1, "0.0##");
				}
				My.MyProject.Forms.obrovik.Text2.Text = VB.Strings.Format(jndm_my, "0.0##");
			}
			else
			{
				My.MyProject.Forms.obrovik.Text1.Text = VB.Strings.Format(nsvmx, "0.0####");
				My.MyProject.Forms.obrovik.Text2.Text = VB.Strings.Format(nsvmy, "0.0####");
			}
			if (Module1.iarm_sva == 1 & Module1.i_kvbur == 2)
			{
				// Text10 is used to signal the obrovik form. The value is set, then this waits until
				// the other form replaces it.
				My.MyProject.Forms.obrovik.Text10.Text = "s1";
				// The loop ends only once Text10 holds something other than "s1".
				do
				{
				} while (Operators.CompareString(My.MyProject.Forms.obrovik.Text10.Text, "s1", false) == 0);
			}
			else
			{
				// jkn1 and jdn1 are the bar counts along the two directions. If either is below 2,
				// the method returns here and skips the final Text10 exchange, so Chk3, ssvaya and
				// qsvon stay unchanged.
				System.Int16 jkn1 = checked((System.Int16) (System.Math.Round(qrkn)));
				System.Int16 jdn1 = irkn_obrovik;
				if (jkn1 <= 1 || jdn1 <= 1)
				{
					return;
				}
				// A zero diameter removes that direction's bars. A count of 0 means its loop below
				// never runs.
				if (qrdn == 0)
				{
					jkn1 = 0;
				}
				if (jrdn_obrovik == 0f)
				{
					jdn1 = 0;
				}
				// Shrinking to 1 row and regrowing to 2 clears old data, and row 1 becomes the
				// first row written.
				My.MyProject.Forms.obrovik.MS1.Rows = 1;
				My.MyProject.Forms.obrovik.MS1.Rows = 2;
				My.MyProject.Forms.obrovik.MS1.Row = 1;
				// Each bar position fills two rows, one per opposite face, and when both
				// directions have bars the four corners are counted once. For example, jkn1 3 and
				// jdn1 4 give 6+8-4+2 = 12 rows, with bars in rows 1 to 10.
				if (jkn1 != 0 & jdn1 != 0)
				{
					My.MyProject.Forms.obrovik.MS1.Rows = checked((System.Int32) (2 * jkn1 + 2 * jdn1 - 4 + 2));
				}
				else
				{
					My.MyProject.Forms.obrovik.MS1.Rows = checked((System.Int32) (2 * jkn1 + 2 * jdn1 + 2));
				}
				// Spacing is the size times 1000, minus twice Text1[20] times 10, divided by the
				// gaps. For example, 0.4, 4 and jdn1 3 give (400-80)/2 = 160. When a count was set
				// to 0 the divisor is -1, but the loop using that spacing then does not run.
				System.Int16 ida1 = checked((System.Int16) (System.Math.Round((Conversion.Val(Text1[0].Text) * 1000d - Conversion.Val(Text1[20].Text) * 10d * 2d) / (jdn1 - 1))));
				System.Int16 ika1 = checked((System.Int16) (System.Math.Round((Conversion.Val(Text1[1].Text) * 1000d - Conversion.Val(Text1[20].Text) * 10d * 2d) / (jkn1 - 1))));
				System.Double qrdn1 = qrdn;
				System.Double obrovik_drd = jrdn_obrovik;
				// The first position is half the size in from the centre plus the offset. For
				// example, Text1[1] 0.6 and Text1[20] 4 give -300+40 = -260, and each pass then
				// adds ika1.
				System.Int16 xk1 = checked((System.Int16) (System.Math.Round(-Conversion.Val(Text1[1].Text) * 1000d / 2d + Conversion.Val(Text1[20].Text) * 10d)));
				System.Int16 icx1 = jkn1;
				System.Int16 k1 = icx1;
				for (System.Int16 ik = 1; ik <= k1; xk1 = checked((System.Int16) unchecked(xk1 + ika1)), ik++)
				{
					// Corner positions (ik 1 and the last) are written by only one loop. This loop
					// skips them when qrdn1 < obrovik_drd, and the second loop skips them when
					// obrovik_drd <= qrdn1. Each corner therefore takes the larger diameter, and a
					// tie goes to qrdn1.
					if (qrdn1 < obrovik_drd & (ik == 1 | ik == icx1))
					{
						continue;
					}
					System.Int16 iiii = 1;
					// Pass 1 puts the second coordinate at the negative face and pass 2 at the
					// positive face. Column 4 is never written, and the grid row advances after
					// each pass.
					do
					{
						My.MyProject.Forms.obrovik.MS1.Col = 0;
						My.MyProject.Forms.obrovik.MS1.Text = Conversion.Str(My.MyProject.Forms.obrovik.MS1.Row);
						My.MyProject.Forms.obrovik.MS1.Col = 1;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(xk1, "0");
						My.MyProject.Forms.obrovik.MS1.Col = 2;
						if (iiii == 1)
						{
							My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(-Conversion.Val(Text1[0].Text) * 1000d / 2d + Conversion.Val(Text1[20].Text) * 10d, "0");
						}
						if (iiii == 2)
						{
							My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Text1[0].Text) * 1000d / 2d - Conversion.Val(Text1[20].Text) * 10d, "0");
						}
						My.MyProject.Forms.obrovik.MS1.Col = 3;
						// Column 3 holds the diameter times 10, and columns 5 and 6 take the
						// numbers from Combo2 and Combo3.
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(qrdn1 * 10d, "0");
						My.MyProject.Forms.obrovik.MS1.Col = 5;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Combo2.Text), "0");
						My.MyProject.Forms.obrovik.MS1.Col = 6;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Combo3.Text), "0");
						My.MyProject.Forms.obrovik.MS1.Col = 7;
						My.MyProject.Forms.obrovik.MS1.Text = "0.025";
						My.MyProject.Forms.obrovik.MS1.Row = checked(My.MyProject.Forms.obrovik.MS1.Row + 1);
						iiii = checked((System.Int16) (iiii + 1));
					} while (iiii <= 2);
				}
				// The second loop steps along Text1[0] by ida1 and places the first coordinate at
				// both faces of Text1[1], using obrovik_drd as the diameter.
				xk1 = checked((System.Int16) (System.Math.Round(-Conversion.Val(Text1[0].Text) * 1000d / 2d + Conversion.Val(Text1[20].Text) * 10d)));
				System.Int16 icx2 = jdn1;
				System.Int16 k2 = icx2;
				for (System.Int16 ik = 1; ik <= k2; xk1 = checked((System.Int16) unchecked(xk1 + ida1)), ik++)
				{
					if (obrovik_drd <= qrdn1 & (ik == 1 | ik == icx2))
					{
						continue;
					}
					System.Int16 iiii = 1;
					do
					{
						My.MyProject.Forms.obrovik.MS1.Col = 0;
						My.MyProject.Forms.obrovik.MS1.Text = Conversion.Str(My.MyProject.Forms.obrovik.MS1.Row);
						My.MyProject.Forms.obrovik.MS1.Col = 1;
						if (iiii == 1)
						{
							My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(-Conversion.Val(Text1[1].Text) * 1000d / 2d + Conversion.Val(Text1[20].Text) * 10d, "0");
						}
						if (iiii == 2)
						{
							My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Text1[1].Text) * 1000d / 2d - Conversion.Val(Text1[20].Text) * 10d, "0");
						}
						My.MyProject.Forms.obrovik.MS1.Col = 2;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(xk1, "0");
						My.MyProject.Forms.obrovik.MS1.Col = 3;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(obrovik_drd * 10d, "0");
						My.MyProject.Forms.obrovik.MS1.Col = 5;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Combo2.Text), "0");
						My.MyProject.Forms.obrovik.MS1.Col = 6;
						My.MyProject.Forms.obrovik.MS1.Text = VB.Strings.Format(Conversion.Val(Combo3.Text), "0");
						My.MyProject.Forms.obrovik.MS1.Col = 7;
						My.MyProject.Forms.obrovik.MS1.Text = "0.025";
						My.MyProject.Forms.obrovik.MS1.Row = checked(My.MyProject.Forms.obrovik.MS1.Row + 1);
						iiii = checked((System.Int16) (iiii + 1));
					} while (iiii <= 2);
				}
			}
			// Chk3 mirrors ib_otchet, checked only for 1.
			if (ib_otchet == 1)
			{
				My.MyProject.Forms.obrovik.Chk3.Checked = true;
			}
			else
			{
				My.MyProject.Forms.obrovik.Chk3.CheckState = CheckState.Unchecked;
			}
			// The result is read back from Text10 after the obrovik form replaces "s". A "-" anywhere
			// in it marks the result with "!".
			My.MyProject.Forms.obrovik.Text10.Text = "s";
			do
			{
			} while (Operators.CompareString(My.MyProject.Forms.obrovik.Text10.Text, "s", false) == 0);
			System.String s1 = new string(Conversions.ToCharArrayRankOne(My.MyProject.Forms.obrovik.Text10.Text));
			// A "-" in the reply sets ssvaya to "!". Without one, the mode clears ssvaya and other
			// modes leave it as it was.
			if (VB.Strings.InStr(1, My.MyProject.Forms.obrovik.Text10.Text, "-", Microsoft.VisualBasic.CompareMethod.Binary) >= 1)
			{
				ssvaya = "!";
			}
			else if (Module1.iarm_sva == 1 & Module1.i_kvbur == 2)
			{
				ssvaya = "";
			}
			// In the mode, a "-" sets qsvon to -1, and a qsvon of -1 skips the raise below.
			// Otherwise qsvon rises to nkfn or nkfm when they are positive and larger. For
			// example, 0.8, 1.1 and 0.9 give 1.1.
			if (VB.Strings.InStr(1, My.MyProject.Forms.obrovik.Text10.Text, "-", Microsoft.VisualBasic.CompareMethod.Binary) >= 1 & Module1.iarm_sva == 1 & Module1.i_kvbur == 2)
			{
				qsvon = -1d;
			}
			if (Module1.iarm_sva == 1 & Module1.i_kvbur == 2 & qsvon != -1d)
			{
				if (Module1.nkfn > 0f && Module1.nkfn > qsvon)
				{
					qsvon = Module1.nkfn;
				}
				if (Module1.nkfm > 0f && Module1.nkfm > qsvon)
				{
					qsvon = Module1.nkfm;
				}
			}
		}
		/// <summary>
		/// Runs only when qh0 &lt; 100 or kprklkf[2] is checked, and then leaves qls as the
		/// smallest of qls, 40*qrdn and 40. For example, qrdn 1.2 and qls 50 go to 48 and then 40,
		/// while qrdn 0.8 goes to 32, which then passes. Text5 always gets the outcome, and
		/// Form3.R1 only when kot is 1.
		/// </summary>
		private void ls_ls()
		{
			if (qh0 < 100d | kprklkf[2].Checked)
			{
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие ls <= 40*ds = " + VB.Strings.Format(40d * qrdn, "0.0") + "см\r\n";
				}
				if (qls <= 40d * qrdn)
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 40*ds - выполняется\r\n";
				}
				else
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется - принимаем ls = 40*ds\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 40*ds - не выполняется\r\n";
					Text5.Text = Text5.Text + "принимаем ls = 40*ds\r\n";
					qls = 40d * qrdn;
				}
			}
			// This check sees qls after the first cap, so it fails only when 40*qrdn or the
			// original qls was above 40.
			if (qh0 < 100d | kprklkf[2].Checked)
			{
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие ls <= 40см\r\n";
				}
				if (qls <= 40d)
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 40см - выполняется\r\n";
				}
				else
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется - принимаем ls = 40см\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 40см - не выполняется\r\n";
					Text5.Text = Text5.Text + "принимаем ls = 40см\r\n";
					qls = 40d;
				}
			}
		}
		/// <summary>
		/// Same steps as ls_ls with 20 in place of 40. For example, qrdn 1.2 and qls 30 give 24 and
		/// then 20.
		/// </summary>
		private void ls_ls1()
		{
			if (qh0 < 100d | kprklkf[2].Checked)
			{
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие ls <= 20*ds = " + VB.Strings.Format(20d * qrdn, "0.0") + "см\r\n";
				}
				if (qls <= 20d * qrdn)
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 20*ds - выполняется\r\n";
				}
				else
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется - принимаем ls = 20*ds\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 20*ds - не выполняется\r\n";
					Text5.Text = Text5.Text + "принимаем ls = 20*ds\r\n";
					qls = 20d * qrdn;
				}
			}
			if (qh0 < 100d | kprklkf[2].Checked)
			{
				if (kot == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие ls <= 20см\r\n";
				}
				if (qls <= 20d)
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 20см - выполняется\r\n";
				}
				else
				{
					if (kot == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется - принимаем ls = 20см\r\n";
					}
					Text5.Text = Text5.Text + "ls <= 20см - не выполняется\r\n";
					Text5.Text = Text5.Text + "принимаем ls = 20см\r\n";
					qls = 20d;
				}
			}
		}
		
		/// <summary>
		/// ikons resets to 0 and becomes 1 on the first condition that holds, in order: a Combo6
		/// choice past index 0, or an unchecked Check2 box with a positive matching st12 value.
		/// Option7[7] is checked only when none holds.
		/// </summary>
		private void ch3jk()
		{
			ikons = 0;
			if (Combo6.SelectedIndex > 0)
			{
				ikons = 1;
			}
			else if (! Check2[2].Checked & Conversion.Val(Module1.st12[2, 6]) > 0d)
			{
				ikons = 1;
			}
			else if (! Check2[3].Checked & Conversion.Val(Module1.st12[2, 12]) > 0d)
			{
				ikons = 1;
			}
			else
			{
				Option7[7].Checked = true;
			}
		}
		/// <summary>
		/// For each second index 6 to 12, first indices 12 to 20 are cleared and 21 to 28 get a
		/// colour marker. Entries 29 to 31 become "0", 40 is cleared and 41 gets a fixed number,
		/// while 32 to 39 are left as they were.
		/// </summary>
		private void chist()
		{
			System.Single ix;
			System.Single icy = 6f;
			do 
			{
				ix = 12f;
				do 
				{
					Module1.st14[checked((System.Int32) (System.Math.Round(ix))), checked((System.Int32) (System.Math.Round(icy)))] = "";
					ix++;
				} while (ix <= 20f);
				
				ix = 21f;
				do 
				{
					// Text7[0].BackColor is read on every pass, so all marker entries carry its
					// current OLE colour. Conversion.Str adds a leading space for non-negative
					// numbers.
					Module1.st14[checked((System.Int32) (System.Math.Round(ix))), checked((System.Int32) (System.Math.Round(icy)))] = "---^" + Conversion.Str(ColorTranslator.ToOle(Text7[0].BackColor));
					ix++;
				} while (ix <= 28f);
                Module1.st14[29, checked((System.Int32) (System.Math.Round(icy)))] = "0";
                Module1.st14[30, checked((System.Int32) (System.Math.Round(icy)))] = "0";
                Module1.st14[31, checked((System.Int32) (System.Math.Round(icy)))] = "0";
                Module1.st14[40, checked((System.Int32) (System.Math.Round(icy)))] = "";
                Module1.st14[41, checked((System.Int32) (System.Math.Round(icy)))] = Conversion.Str(14737632);
                icy = (System.Single) (icy + 1f);
			} while (icy <= 12f);
		}
	}
}
