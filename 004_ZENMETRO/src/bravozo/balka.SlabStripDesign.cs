/*
 * Prepares slab or beam strip design runs from the bending moments entered on Fm4, then hands the
 * actual calculation to modras or to cmdrasch_Click. mxras and myras are mirror images for the X
 * and Y directions: each picks the larger support moment, reads a span moment, scales them by a
 * strip width, decides slab versus beam mode, and calls modras with direction flags. mrastt
 * instead finds which direction governs, asks for or reuses a maximum thickness, runs the
 * thickness search, then disables this form and reactivates Fm4 with its Timer3 running. All three
 * share form-level fields such as qrmmax1, qrmmax3, irejrpl and lrpodsdp.
 */
#pragma warning disable 1591

using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace bravozo
{
	internal partial class balka : global::System.Windows.Forms.Form
	{
		/// <summary>
		/// Sets up an X-direction run: the governing support moment goes to qrmmax1 with its label
		/// in smx1, and the span moment goes to qrmmax3 with its label in smx2.
		/// </summary>
		private void mxras()
		{
			if (!(Combo1[1].Visible)) {
				Command7_Click(Command7, new global::System.EventArgs());
			}

			qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[0].Text);
			smx1 = " MXоп1";
			qrmmaxcrc3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_15.Text);

			// The comparison is strict, so when both support moments are equal the first one and
			// its label " MXоп1" are kept.
			if (Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[1].Text) > qrmmax1) {
				qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[1].Text);
				smx1 = " MXоп2";
				qrmmaxcrc3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_16.Text);
			}

			qrmmax3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[4].Text);
			smx2 = " MXпр";
			qrmmaxcrc4 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_13.Text);

			// Slab mode (irejrpl = 1) needs item 3 unpressed on all four Tb1 toolbars, and both
			// Text3[6] and Text3[8] more than five times Text1[0]. For example, 6 over 1 gives 6
			// and passes, while 5 over 1 does not. Conversion.Val turns non-numeric text into 0.
			if (!bravozo.My.MyProject.Forms.Fm4.Tb1[0].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[1].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[2].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[3].Items[3].Pressed & 
			    Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / Conversion.Val(Text1[0].Text) > 5 & Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / Conversion.Val(Text1[0].Text) > 5) {
				irejrpl = 1;
			} else {
				irejrpl = 0;
			}

			// Checking Ch4 overrides the test above and forces beam mode.
			if (bravozo.My.MyProject.Forms.Fm4.Ch4.Checked) {
				irejrpl = 0;
			}

			// These two checks keep the Command4 caption in step with irejrpl. The comparison is
			// ordinal and case-sensitive, so any other caption is left as it is.
			if (irejrpl == 1 & Operators.CompareString(Command4.Text, "Балка", false) == 0) {
				Command4.Text = "Плита";
			}

			if (irejrpl == 0 & Operators.CompareString(Command4.Text, "Плита", false) == 0) {
				Command4.Text = "Балка";
			}

			// When Op1 is unchecked, all four moments are multiplied by the strip width
			// Text3[8]/1000. For example, 6000 gives a factor of 6, so a moment of 50 becomes 300
			// and Text1[1] shows "6.0". When Op1 is checked, the moments stay as entered and the
			// width shown is 1.0.
			if (!(bravozo.My.MyProject.Forms.Fm4.Op1.Checked)) {
				qrmmax1 = qrmmax1 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000;
				qrmmax3 = qrmmax3 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000;
				Text1[1].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000, "0.0##");
				qrmmaxcrc3 = qrmmaxcrc3 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000;
				qrmmaxcrc4 = qrmmaxcrc4 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000;
			} else {
				Text1[1].Text = "1.0";
			}

			// qpril1 takes the other dimension, Text3[6], not the one used for scaling.
			qpril1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000;

			if (!(bravozo.My.MyProject.Forms.Fm4.Op1.Checked)) {
				// Text1[16] and Text1[26] always receive the same value, either Text3[7] scaled by
				// the strip width or Text3[7] unscaled.
				Text1[16].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text) * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000, "0");
				Text1[26].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text) * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000, "0");
			} else {
				Text1[16].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text), "0");
				Text1[26].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text), "0");
			}

			// ktipras and irejrpl keep their values only while modras runs and are cleared after
			// it returns. krplnam keeps its value.
			krplnam = 1;
			ktipras = 1;
			modras();
			ktipras = 0;
			irejrpl = 0;
		}

		/// <summary>
		/// Y-direction counterpart of mxras. It reads Text3[2], Text3[3] and Text3[5], and the
		/// roles of Text3[6] and Text3[8] are swapped.
		/// </summary>
		private void myras()
		{
			if (!(Combo1[1].Visible)) {
				Command7_Click(Command7, new global::System.EventArgs());
			}

			qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[2].Text);
			smx1 = " MYоп1";
			qrmmaxcrc3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_17.Text);

			if (Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[3].Text) > qrmmax1) {
				qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[3].Text);
				smx1 = " MYоп2";
				qrmmaxcrc3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_18.Text);
			}

			qrmmax3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[5].Text);
			smx2 = " MYпр";
			qrmmaxcrc4 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.text3_14.Text);

			if (!bravozo.My.MyProject.Forms.Fm4.Tb1[0].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[1].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[2].Items[3].Pressed & !bravozo.My.MyProject.Forms.Fm4.Tb1[3].Items[3].Pressed & 
			    Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / Conversion.Val(Text1[0].Text) > 5 & Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / Conversion.Val(Text1[0].Text) > 5) {
				irejrpl = 1;
			} else {
				irejrpl = 0;
			}

			if (bravozo.My.MyProject.Forms.Fm4.Ch4.Checked) {
				irejrpl = 0;
			}

			if (irejrpl == 1 & Operators.CompareString(Command4.Text, "Балка", false) == 0) {
				Command4.Text = "Плита";
			}

			if (irejrpl == 0 & Operators.CompareString(Command4.Text, "Плита", false) == 0) {
				Command4.Text = "Балка";
			}

			// Here the scaling width is Text3[6], and Text3[8] goes to qpril1 below.
			if (!(bravozo.My.MyProject.Forms.Fm4.Op1.Checked)) {
				qrmmax1 = qrmmax1 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000;
				qrmmax3 = qrmmax3 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000;
				Text1[1].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000, "0.0##");
				qrmmaxcrc3 = qrmmaxcrc3 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000;
				qrmmaxcrc4 = qrmmaxcrc4 * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000;
			} else {
				Text1[1].Text = "1.0";
			}

			qpril1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000;

			if (!(bravozo.My.MyProject.Forms.Fm4.Op1.Checked)) {
				Text1[16].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text) * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000, "0");
				Text1[26].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text) * Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000, "0");
			} else {
				Text1[16].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text), "0");
				Text1[26].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[7].Text), "0");
			}

			// A value of 2 in both krplnam and ktipras marks the Y direction for modras.
			krplnam = 2;
			ktipras = 2;
			modras();
			ktipras = 0;
			irejrpl = 0;
		}

		/// <summary>
		/// Runs a slab thickness search over the direction with the largest moment, then returns
		/// control to Fm4.
		/// </summary>
		private void mrastt()
		{
			string xx;
			string yy;

			if (!(Combo1[1].Visible)) {
				Command7_Click(Command7, new global::System.EventArgs());
			}

			qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[0].Text);
			if (Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[1].Text) > qrmmax1) {
				qrmmax1 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[1].Text);
			}

			qrmmax3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[4].Text);

			double qy2 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[2].Text);
			if (Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[3].Text) > qy2) {
				qy2 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[3].Text);
			}

			double qy3 = Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[5].Text);

			// The largest of the four values always satisfies its own test, so lrpodsdp is always
			// set. Later tests override earlier ones, so a tie between an X and a Y moment gives
			// 2.
			if (qrmmax1 >= qrmmax3 & qrmmax1 >= qy2 & qrmmax1 >= qy3) {
				lrpodsdp = 1;
			}

			if (qrmmax3 >= qrmmax1 & qrmmax3 >= qy2 & qrmmax3 >= qy3) {
				lrpodsdp = 1;
			}

			if (qy2 >= qrmmax1 & qy2 >= qrmmax3 & qy2 >= qy3) {
				lrpodsdp = 2;
			}

			if (qy3 >= qrmmax1 & qy3 >= qrmmax3 & qy3 >= qy2) {
				lrpodsdp = 2;
			}

			// The width shown follows mxras and myras: Text3[8] for X and Text3[6] for Y.
			if (lrpodsdp == 1) {
				Text1[1].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[8].Text) / 1000, "0.0##");
			} else {
				Text1[1].Text = Strings.Format(Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Text3[6].Text) / 1000, "0.0##");
			}

			// The states of xxx1 and xxx2 are saved as strings and both are forced on during the
			// search. They are restored further down.
			xx = Conversions.ToString(xxx1.Checked);
			xxx1.Checked = true;
			yy = Conversions.ToString(xxx2.Checked);
			xxx2.Checked = true;

			string sHgibkmx;
			bool bPodbor = true;
			// If TextBox37 is empty, the user is asked for a maximum thickness in millimetres. An
			// empty reply, which is also what Cancel returns, skips the search. Otherwise
			// Text7[36] supplies the limit.
			if (Operators.CompareString(TextBox37.Text, "", false) == 0) {
				sHgibkmx = Interaction.InputBox("Задайте МАХ допустимую толщину плиты, мм", "Подбор толщины плиты", "1000");
				if (Operators.CompareString(sHgibkmx, "", false) == 0) {
					bPodbor = false;
				} else {
					Text7[36].Text = sHgibkmx;
				}
			} else {
				sHgibkmx = Text7[36].Text;
			}

			if (bPodbor) {
				irejrpl = 1;

				// The limit is converted to metres as the starting thickness, so "1500" becomes
				// "1.5". The sign is dropped by Math.Abs.
				Text1[0].Text = Strings.Format(Math.Abs(Conversion.Val(sHgibkmx)) / 1000, "0.0");
				dfr.Checked = true;
				efr.Checked = true;
				cmdrasch_Click(cmdrasch[0], new global::System.EventArgs());
			}

			// cmd2.Refresh repaints that button at once, before the form is disabled below.
			rasch_prolet.Visible = false;
			cmdrasch[1].Visible = false;
			cmdrasch[0].Visible = false;
			cmd2.Visible = true;
			cmd2.Refresh();
			Command7.Enabled = false;
			ere.Enabled = false;
			lrpodsdp = 0;
			xxx1.Checked = Conversions.ToBoolean(xx);
			xxx2.Checked = Conversions.ToBoolean(yy);

			// TextBox37 becomes "vvv" when Ch2 is on, the thickness differs from the one stored in
			// Label12, and TextBox37 is not "vvvv".
			if (bravozo.My.MyProject.Forms.Fm4.Ch2.Checked & !(Conversion.Val(Text1[0].Text) * 1000 == Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Label12.Text)) & !(Operators.CompareString(TextBox37.Text, "vvvv", false) == 0)) {
				TextBox37.Text = "vvv";
			}

			// & binds tighter than |, so TextBox37 is also cleared whenever it equals "vvvv",
			// whether or not Ch2 is checked.
			if (bravozo.My.MyProject.Forms.Fm4.Ch2.Checked & Conversion.Val(Text1[0].Text) * 1000 == Conversion.Val(bravozo.My.MyProject.Forms.Fm4.Label12.Text) | Operators.CompareString(TextBox37.Text, "vvvv", false) == 0) {
				TextBox37.Text = "";
			}

			bravozo.My.MyProject.Forms.Fm4.Visible = true;
			bravozo.My.MyProject.Forms.Fm4.Activate();

			Enabled = false;

			// Label12 stores the thickness in millimetres, so the next run's comparisons above
			// test against this result.
			bravozo.My.MyProject.Forms.Fm4.Label12.Text = Strings.Format(Conversion.Val(Text1[0].Text) * 1000, "0");
			bravozo.My.MyProject.Forms.Fm4.Timer3.Enabled = true;
			irejrpl = 0;
		}
	}
}
#pragma warning restore 1591
