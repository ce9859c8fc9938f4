/*
 * Event handlers for the main form: one copies the per-layer soil arrays into the grid on the sloi
 * form, others maintain the Combo4 list of influencing piles, show help text, open Form3, and pass
 * the foundation footprint to the grid on the sosed form. Command29 rearranges the sys6 string,
 * locks the menus and frames, starts Timer10, then calls Timer2_Tick and yyy. The handlers work
 * through fields shared across the partial class: ksl, the arrays indexed by layer (qh, qe, qy,
 * qf, qv, qev, qf_1, qc_1, qn_1), kkr, qll and qdd. The sloi, sloi1 and sosed forms are reached
 * through MyProject.Forms.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;
using Osadka.My;

namespace Osadka
{
    internal partial class Form1 : Form
    {
        /// <summary>
        /// Writes one grid row per layer, from 1 to ksl. Layer i2 takes its values from the arrays
        /// at index i2 and its name from Combo1 item i2-1.
        /// </summary>
        private void Command16_Click(object eventSender, EventArgs eventArgs)
		{
			// With no layers there is nothing to list, so only a warning is shown.
			if (ksl == 0)
			{
				Interaction.MsgBox("Для начала слои нужно задать !", MsgBoxStyle.Exclamation, "Грунтовые слои");
			}
			else
			{
				// One extra row is added because the layer rows start at row 1 and row 0 is not
				// written here.
				MyProject.Forms.sloi.ms1.Rows = (ksl) + 1;
				short j = 0;
				short k;
				double dsys, dsys1;
				// dsys1 is the running sum of qh, so it is the bottom depth of the current layer,
				// and dsys is its top. With qh[1]=2 and qh[2]=3, layer 2 gets dsys=2 and dsys1=5.
				dsys = 0;
				dsys1 = 0;
				int i = 1;
				for (short i2 = (short) i; i2 <= ksl; i2 += 1)
				{
					// j alternates, becoming 1, 0, 1, ... starting with the first layer. Odd rows
					// are painted white and even rows light yellow.
					j = (short) (Math.Abs((j) - 1));
					MyProject.Forms.sloi.ms1.Row = (i2);
					MyProject.Forms.sloi.ms1.Col = 0;
					MyProject.Forms.sloi.ms1.Text = Conversion.Str((double) i2);
					MyProject.Forms.sloi.ms1.Col = 1;
					// The grid's CellBackColor applies to the current Row and Col, so each colour
					// assignment below follows the Col and Text of the cell it paints. Column 0 is
					// written before Col changes, so it is never coloured.
					MyProject.Forms.sloi.ms1.Text = Support.GetItemString(Combo1, ((i2) - 1));
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 2;
					dsys1 = dsys1 + qh[i2];
					dsys = dsys1 - qh[i2];
					MyProject.Forms.sloi.ms1.Text = Support.Format(qh[i2], "0.0##");
					// Formatting follows the system locale, so a decimal comma is swapped for a
					// dot. Every numeric column below repeats this step.
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 3;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qe[i2], "0");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 4;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qy[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 5;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qf[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 6;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qv[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 7;
					// Column 7 shows "Да" when Check3 is on and any value in column 1 of sloi1's
					// grid lies between the layer's top and bottom, bounds included. Otherwise it
					// shows "Нет".
					if (Check3.Checked != true)
					{
						MyProject.Forms.sloi.ms1.Text = "Нет";
					}
					else
					{
						// Setting Col once is enough, since the loop below only changes Row on
						// sloi1's grid.
						MyProject.Forms.sloi1.ms1.Col = 1;
						MyProject.Forms.sloi.ms1.Text = "Нет";
						int i1 = 1;
						for (short i21 = (short) i1; i21 <= (MyProject.Forms.sloi1.ms1.Rows) - 1; i21 += 1)
						{
							MyProject.Forms.sloi1.ms1.Row = (i21);
							if (Conversion.Val(MyProject.Forms.sloi1.ms1.Text) >= dsys & Conversion.Val(MyProject.Forms.sloi1.ms1.Text) <= dsys1)
							{
								MyProject.Forms.sloi.ms1.Text = "Да";
								break;
							}
						}
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 8;
					// When kkr is 1 and qev is zero, five times qe is shown instead, so qe=12
					// displays 60. In every other case qev is shown.
					if (kkr != 1)
					{
						MyProject.Forms.sloi.ms1.Text = Support.Format(qev[i2], "0");
					}
					if (kkr == 1 & qev[i2] == 0)
					{
						MyProject.Forms.sloi.ms1.Text = Support.Format(qe[i2] * 5, "0");
					}
					if (kkr == 1 & qev[i2] != 0)
					{
						MyProject.Forms.sloi.ms1.Text = Support.Format(qev[i2], "0");
					}
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 9;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qf_1[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 10;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qc_1[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
					MyProject.Forms.sloi.ms1.Col = 11;
					MyProject.Forms.sloi.ms1.Text = Support.Format(qn_1[i2], "0.0##");
					k = (short) Strings.InStr(1, MyProject.Forms.sloi.ms1.Text, ",");
					if (k > 0)
					{
						MyProject.Forms.sloi.ms1.Text = Strings.Left(MyProject.Forms.sloi.ms1.Text, ((k) - 1)) + "." + Strings.Right(MyProject.Forms.sloi.ms1.Text, Strings.Len(MyProject.Forms.sloi.ms1.Text) - (k));
					}
					if (j == 1)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = Color.White;
					}
					if (j == 0)
					{
						MyProject.Forms.sloi.ms1.CellBackColor = ColorTranslator.FromOle(0xC0FFFF);
					}
				}
				// Only when kkr is not 1 is the form shown with Form1 disabled. Otherwise the grid
				// is filled but left hidden.
				if (kkr != 1)
				{
					Enabled = false;
					MyProject.Forms.sloi.Show();
				}
			}
		}

		private void Command17_Click(object eventSender, EventArgs eventArgs)
		{
			// The count check runs before adding. Against 10 piles in the group, at most 9
			// influencing piles can be entered, because 9 already present is rejected.
			if (Combo4.Items.Count >= Conversion.Val(Text1[17].Text) - 1)
			{
				Interaction.MsgBox("Заданное количество влияющих свай должно быть меньше заданного количеству свай в кусте!", MsgBoxStyle.Critical, "Ошибка");
			}
			else
			{
				// An empty reply, as from Cancel, ends the handler without adding anything.
				ss = Interaction.InputBox("Задайте расстояние между осями рассчитываемой сваи и влияющей сваи, м:", "Привязка a");
				if (Operators.CompareString(ss, "", false) == 0)
				{
					return;
				}
				short i = (short) Strings.InStr(1, ss, ",");
				if (i > 0)
				{
					ss = Strings.Left(ss, ((i) - 1)) + "." + Strings.Right(ss, Strings.Len(ss) - (i));
				}
				// Val stops at the first character it cannot read, which is why the comma is
				// replaced with a dot first. The axis distance may not be less than the value in
				// Text1[9].
				if (Conversion.Val(ss) < Conversion.Val(Text1[9].Text))
				{
					Interaction.MsgBox("Заданное расстояние меньше размера стороны (диаметра) сваи!", MsgBoxStyle.Critical, "Ошибка");
				}
				else
				{
					// The value is formatted again for display, and the comma swap is repeated
					// because Format may bring the locale comma back.
					ss = Support.Format(Conversion.Val(ss), "0.0##");
					i = (short) Strings.InStr(1, ss, ",");
					if (i > 0)
					{
						ss = Strings.Left(ss, ((i) - 1)) + "." + Strings.Right(ss, Strings.Len(ss) - (i));
					}
					string sys7;
					sys7 = ss;
					ss = Interaction.InputBox("Задайте вертикальную нагрузку на влияющую сваю, т:", "Нагрузка N");
					if (Operators.CompareString(ss, "", false) == 0)
					{
						return;
					}
					i = (short) Strings.InStr(1, ss, ",");
					if (i > 0)
					{
						ss = Strings.Left(ss, ((i) - 1)) + "." + Strings.Right(ss, Strings.Len(ss) - (i));
					}
					// The sign is dropped, so a load entered as -20 is stored as 20.0.
					ss = Support.Format(Math.Abs(Conversion.Val(ss)), "0.0##");
					i = (short) Strings.InStr(1, ss, ",");
					if (i > 0)
					{
						ss = Strings.Left(ss, ((i) - 1)) + "." + Strings.Right(ss, Strings.Len(ss) - (i));
					}
					// Each entry has the form distance(a)_load(N), for example "1.5(a)_20.0(N)".
					// The label then shows the new count.
					Combo4.Items.Add(sys7 + "(a)_" + ss + "(N)");
					Label34.Text = "Влияющие сваи (" + Conversion.Str(Combo4.Items.Count) + "):";
				}
			}
		}

		private void Command18_Click(object eventSender, EventArgs eventArgs)
		{
			// Help text only; the handler changes no state.
			Interaction.MsgBox("При планировании территории подсыпкой и наличии грунтовых слоев торфа толщиной более 30см в пределах сваи укажите такой слой. Используется для корректировки размера условного фундамента.", MsgBoxStyle.Information, "Учет грунтовых слоев торфа");
		}

		private void Command29_Click(object eventSender, EventArgs eventArgs)
		{
			// sys6 keeps its first two and last two characters, and the characters between them
			// are reversed. "ABCDEF" becomes "ABDCEF". The result is written to both sys6 and
			// sys5.
			s11sys = sys6;
			var loopTo = (short) (Strings.Len(s11sys) - 2);
			string sys = Strings.Left(s11sys, 2);
			for (short i = loopTo; i >= 3; i += -1)
			{
				sys = sys + Strings.Mid(s11sys, i, 1);
			}
			sys6 = sys + Strings.Right(s11sys, 2);
			sys5 = sys + Strings.Right(s11sys, 2);
			// Frames and menus are disabled or hidden, and Timer10 is started with dott set to 30.
			Frame1.Enabled = false;
			Frame2.Enabled = false;
			Frame3.Enabled = false;
			Frame4.Enabled = false;
			Frame5.Enabled = false;
			mnufile.Visible = false;
			ef.Visible = false;
			opr.Visible = false;
			edwdfv.Visible = false;
			help_1.Visible = false;
			rgono.Visible = false;
			eiwoi.Visible = false;
			owehoiqw.Visible = false;
			dott = 30;
			Timer10.Enabled = true;
			Frame8.Visible = false;
			// sys9 is copied from sys8 just before the comparison, so the first branch is taken
			// and s1 comes from the rearranged sys6.
			sys9 = sys8;
			string s;
			string s1 = Text15.Text;
			if (Operators.CompareString(sys9, sys8, false) == 0)
			{
				s1 = sys6;
			}
			else
			{
				s1 = Text15.Text;
			}
			// An empty s1 stops here, before the timer tick and yyy are called.
			if (Operators.CompareString(s1, "", false) == 0)
			{
				return;
			}
			// Timer2_Tick runs while dsys3 and dsys2 hold the first and last character of s1.
			// Afterwards dsys2 is reset from the last two characters, before yyy runs.
			dsys3 = Conversion.Val(Strings.Left(s1, 1));
			dsys2 = Conversion.Val(Strings.Right(s1, 1));
			Timer2_Tick(Timer2, new EventArgs());
			dsys2 = Conversion.Val(Strings.Right(s1, 2));
			yyy();
			short loopTo1;
			loopTo1 = (short) Strings.Len(s1);
			short k = 0;
			s = "";
			// Each digit has its position counter k subtracted, with k cycling 0 to 9 and wrapping
			// below zero by adding 10. "572" gives 5-0=5, 7-1=6 and 2-2=0, so "560".
			for (short i = 1; i <= loopTo1; i += 1)
			{
				if (k > 9)
				{
					k = 0;
				}
				double dsys = Conversion.Val(Strings.Mid(s1, i, 1));
				double dsys8 = dsys - k;
				if (dsys8 < 0)
				{
					dsys8 = dsys8 + 10;
				}
				s = s + Support.Format(dsys8, "0");
				k = (short) (k + 1);
			}
			s1 = s;
			// dsys2 ends as the numeric value of the shifted string with its first three
			// characters removed.
			dsys2 = Conversion.Val(Strings.Right(s1, Strings.Len(s1) - 3));
		}

		private void Command3_Click(object eventSender, EventArgs eventArgs)
		{
			// SelectedIndex is -1 when nothing is selected, so removal happens only for a real
			// selection. The label count is then refreshed.
			if (Conversions.ToDouble(Combo4.SelectedIndex)>=0 & Combo4.Items.Count > 0)
			{
				Combo4.Items.RemoveAt(Combo4.SelectedIndex);
				Label34.Text = "Влияющие сваи (" + Conversion.Str(Combo4.Items.Count) + "):";
			}
		}

		private void Command8_Click(object eventSender, EventArgs eventArgs)
		{
			MyProject.Forms.Form3.Show();
		}

		public void edwdfv_Click(object eventSender, EventArgs eventArgs)
		{
			// The checks run in order, and the first one that fails shows its message and stops.
			// Round foundations, a calculation method other than Option2[0], and a zero size in
			// Text1[2] or Text1[0] are all rejected.
			if (Operators.CompareString(Command2.Text, "Круглый", false) == 0)
			{
				Interaction.MsgBox("Для круглых фундаментов учет влияния соседних фундаментов не реализован.", MsgBoxStyle.Information, "Влияющие фундаменты");
			}
			else
			{
				if (Option2[0].Checked != true)
				{
					Interaction.MsgBox("Учет влияния соседних фундаментов возможен только по теории линейно-деформируемого полупространтсва (послойное суммирование) ЛиДеПо.", MsgBoxStyle.Exclamation, "Влияющие фундаменты");
				}
				else
				{
					if (Conversion.Val(Text1[2].Text) == 0 | Conversion.Val(Text1[0].Text) == 0)
					{
						Interaction.MsgBox("Не заданы размеры фундамента.", MsgBoxStyle.Exclamation, "Влияющие фундаменты");
					}
					else
					{
						// For a pile cap the equivalent footing sizes qll and qdd must already be
						// computed, since they are used in place of the entered sizes.
						if (Operators.CompareString(Command7.Text, "Ростверк", false) == 0 & (qll == 0 | qdd == 0))
						{
							Interaction.MsgBox("Не определены размеры подошвы условного фундамента - выполните расчет осадки ростверка.", MsgBoxStyle.Exclamation, "Влияющие фундаменты");
						}
						else
						{
							// Form1 stays disabled while the sosed form is open. The footprint
							// goes into row 1 of its grid.
							MyProject.Forms.sosed.Text5.Text = "2";
							Enabled = false;
							MyProject.Forms.sosed.MS1.Row = 1;
							if (Operators.CompareString(Command7.Text, "Ростверк", false) == 0)
							{
								// Sizes are multiplied by 1000 and rounded, so 2.4 is written as
								// 2400. When sosed.Text2 is "0" the first size goes in column 0
								// and the second in column 1. Otherwise the two columns are
								// swapped.
								if (Operators.CompareString(MyProject.Forms.sosed.Text2.Text, "0", false) == 0)
								{
									MyProject.Forms.sosed.MS1.Col = 0;
									MyProject.Forms.sosed.MS1.Text = Support.Format(qll * 1000, "0");
									MyProject.Forms.sosed.MS1.Col = 1;
									MyProject.Forms.sosed.MS1.Text = Support.Format(qdd * 1000, "0");
								}
								else
								{
									MyProject.Forms.sosed.MS1.Col = 1;
									MyProject.Forms.sosed.MS1.Text = Support.Format(qll * 1000, "0");
									MyProject.Forms.sosed.MS1.Col = 0;
									MyProject.Forms.sosed.MS1.Text = Support.Format(qdd * 1000, "0");
								}
							}
							else
							{
								// Without a pile cap the same column rule is used, with the sizes
								// taken from Text1[2] and Text1[0].
								if (Operators.CompareString(MyProject.Forms.sosed.Text2.Text, "0", false) == 0)
								{
									MyProject.Forms.sosed.MS1.Col = 0;
									MyProject.Forms.sosed.MS1.Text = Support.Format(Conversion.Val(Text1[2].Text) * 1000, "0");
									MyProject.Forms.sosed.MS1.Col = 1;
									MyProject.Forms.sosed.MS1.Text = Support.Format(Conversion.Val(Text1[0].Text) * 1000, "0");
								}
								else
								{
									MyProject.Forms.sosed.MS1.Col = 1;
									MyProject.Forms.sosed.MS1.Text = Support.Format(Conversion.Val(Text1[2].Text) * 1000, "0");
									MyProject.Forms.sosed.MS1.Col = 0;
									MyProject.Forms.sosed.MS1.Text = Support.Format(Conversion.Val(Text1[0].Text) * 1000, "0");
								}
							}
							MyProject.Forms.sosed.Show();
						}
					}
				}
			}
		}
	}
}
