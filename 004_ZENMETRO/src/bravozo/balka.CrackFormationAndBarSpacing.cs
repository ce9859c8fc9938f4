/*
 * Computes, for the beam form, the moment of inertia of the reduced section about its centre of
 * gravity (qired) and the long-term moment Ml, and tests bar spacing against a minimum for each
 * bar-size index. kot_5 and kot_6 read and write balka fields shared with the rest of the class.
 * They append a short line to Text5 on every call. They append the full working to R1 on the
 * default Form3 only when kot is 1, and Module1.ktra picks the formula wording written there.
 * proc1 to proc4 share ishag_1, ikolst_1 and s1_proc1: each zeroes the first two and sets the
 * label when the spacing is below its threshold.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace bravozo
{
	partial class balka : Form
	{
		/// <summary>
		/// Sets qired in cm4 by one of two routes. The first applies to a wall (kwall1 1), or to a
		/// launch whose command line starts with "svaya" while Module1.kcom is below 3, and only
		/// when qdsvn is nonzero. That route takes the reinforcement as symmetric and the centroid
		/// at mid-height. The other route uses qyt, which this method reads but never sets, and
		/// builds the concrete part from the section shape checked on Toolbar4. In both routes each
		/// steel area adds qalf times the area times its squared distance from the centroid.
		/// </summary>
		private void kot_5()
		{
			// Interaction.Command returns the program's command-line arguments, so only a launch
			// whose arguments begin with "svaya" can take this route without kwall1.
			if ((this.kwall1 == 1 || (Strings.Left(Interaction.Command(), 5) == "svaya" && Module1.kcom < 3)) && this.qdsvn != 0.0)
			{
				// qh is not assigned on this route, so its value comes from earlier code; for h =
				// 60 cm this gives Yt1 = 30 cm.
				this.qyt1 = this.qh / 2.0;
				if (this.kot == 1)
				{
					// Each report line is appended to R1, so the report grows across calls;
					// nothing here clears it.
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "При симметричном армировании Yt1 = h/2 = " + Strings.Format(this.qyt1, "0.0##") + "см\r\n";
				}
				// Text5 gets the short result line whether or not the full report is on.
				this.Text5.Text = this.Text5.Text + "Yt1 = " + Strings.Format(this.qyt1, "0.0##") + "см\r\n";
				// In this case Text1[20] gives the distance of the qasprn1 steel from the face Yt
				// is measured from, and Text1[25] gives that of the qasprv1 steel from the
				// opposite face.
				if (this.kkonzs == 0 || this.kfw != 9960)
				{
					// Text1[0] is the height in m and Text1[1] times 100 is the width in cm, so h
					// cubed times 1 000 000 is h in cm cubed: b = 0.3, h = 0.5 gives 30 × 125 000
					// / 12 = 312 500 cm4 before the steel terms.
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + this.qalf * this.qasprn1 * Math.Pow(this.qyt1 - Conversion.Val(this.Text1[20].Text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt1 - Conversion.Val(this.Text1[25].Text), 2.0);
				}
				// For kfw 9960 with kkonzs 1 the two cover depths trade places, so Text1[25] pairs
				// with qasprn1 and Text1[20] with qasprv1.
				if (this.kfw == 9960 && this.kkonzs == 1)
				{
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + this.qalf * this.qasprn1 * Math.Pow(this.qyt1 - Conversion.Val(this.Text1[25].Text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt1 - Conversion.Val(this.Text1[20].Text), 2.0);
				}
				// Module1.ktra 0 or 1 only picks the formula reference and wording written to the
				// report; qired has already been computed the same way for both.
				if (this.kot == 1 & Module1.ktra == 0)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):\r\n";
				}
				if (this.kot == 1 & Module1.ktra == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 6.50 СП 295.1325800.2017):\r\n";
				}
				if (this.kot == 1 & Module1.ktra == 0)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt1-а)^2+A*As'*(h-Yt1-a')^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
				}
				if (this.kot == 1 & Module1.ktra == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt1-а)^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
				}
			}
			else
			{
				// This route derives qh itself, converting the height from m to cm, because the
				// flange formulas below depend on it.
				this.qh = Conversion.Val(this.Text1[0].Text) * 100.0;
				string text = null;
				string text2 = null;
				// text and text2 follow the same cover-depth pairing, and the same swap, as the
				// symmetric route.
				if (this.kkonzs == 0 || this.kfw != 9960)
				{
					text = this.Text1[20].Text;
					text2 = this.Text1[25].Text;
				}
				if (this.kfw == 9960 && this.kkonzs == 1)
				{
					text = this.Text1[25].Text;
					text2 = this.Text1[20].Text;
				}
				if (this.kot == 1)
				{
					// qyt is only reported here; its value comes from code run before this method.
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Yt = Sred/Ared = " + Strings.Format(this.qyt, "0.0##") + "см\r\n";
				}
				if (this.kot == 1 & Module1.ktra == 0)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):\r\n";
				}
				if (this.kot == 1 & Module1.ktra == 1)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 6.50 СП 295.1325800.2017):\r\n";
				}
				// num is the steel part shared by every section shape below, qalf·As·(Yt − a)² +
				// qalf·As'·(h − Yt − a')², with all distances in cm.
				double num = this.qalf * this.qasprn1 * Math.Pow(this.qyt - Conversion.Val(text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt - Conversion.Val(text2), 2.0);
				// The four Toolbar4 checks are tested one after another rather than as else-ifs.
				// If more than one is checked, the last one's qired stands. If none is checked,
				// qired keeps its earlier value.
				if (this._Toolbar4_Button1.Checked)
				{
					// Rectangular section: the same concrete term as the symmetric route, with the
					// centroid at qyt instead of h/2.
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + num;
					if (this.kot == 1 & Module1.ktra == 0)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					if (this.kot == 1 & Module1.ktra == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt-а)^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				if (this._Toolbar4_Button2.Checked)
				{
					// Three parts stacked from the Yt face: a jb × jh1 part, a qb × jh0 web above
					// it and a jb_ × jhf part at the far face. Each adds its own b·h³/12 plus its
					// area times its squared distance from qyt. For example, jh1 = 20 and jh0 = 40
					// put the web centroid at 20 + 20 = 40 cm.
					this.qired = this.jb * Math.Pow(this.jh1, 3.0) / 12.0 + this.qb * Math.Pow(this.jh0, 3.0) / 12.0 + this.jb_ * Math.Pow(this.jhf, 3.0) / 12.0 + (this.jb * this.jh1) * Math.Pow(this.qyt - (this.jh1 / 2f), 2.0) + this.qb * this.jh0 * Math.Pow(Math.Abs(this.qyt - this.jh1 - (this.jh0 / 2f)), 2.0) + (this.jb_ * this.jhf) * Math.Pow(this.qh - this.qyt - (this.jhf / 2f), 2.0) + num;
					if (this.kot == 1 & Module1.ktra == 0)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*h1^3/12+b*h0^3/12+bf*hf^3/12+b1*h1*(Yt-h1/2)^2+b*h0*|Yt-h1-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					if (this.kot == 1 & Module1.ktra == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*h1^3/12+b*h0^3/12+bf*hf^3/12+b1*h1*(Yt-h1/2)^2+b*h0*|Yt-h1-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				if (this._Toolbar4_Button3.Checked)
				{
					// Two parts: the qb × jh0 web with its centroid at jh0/2, and the jb_ × jhf
					// part at the far face with its centroid at qh − jhf/2.
					this.qired = this.qb * Math.Pow(this.jh0, 3.0) / 12.0 + this.jb_ * Math.Pow(this.jhf, 3.0) / 12.0 + this.qb * this.jh0 * Math.Pow(Math.Abs(this.qyt - (this.jh0 / 2f)), 2.0) + (this.jb_ * this.jhf) * Math.Pow(this.qh - this.qyt - (this.jhf / 2f), 2.0) + num;
					if (this.kot == 1 & Module1.ktra == 0)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h0^3/12+bf*hf^3/12+b*h0*|Yt-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					if (this.kot == 1 & Module1.ktra == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h0^3/12+bf*hf^3/12+b*h0*|Yt-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				if (this._Toolbar4_Button4.Checked)
				{
					// Two parts again, but the part at the Yt face is jb wide and qh − jh0 high,
					// so only jh0 is entered for it. For qh = 60 and jh0 = 40 this gives a 20 cm
					// part centred at 10 and a web centred at 20 + 20 = 40.
					this.qired = this.jb * Math.Pow(this.qh - this.jh0, 3.0) / 12.0 + this.qb * Math.Pow(this.jh0, 3.0) / 12.0 + this.jb * (this.qh - this.jh0) * Math.Pow(this.qyt - (this.qh - this.jh0) / 2.0, 2.0) + this.qb * this.jh0 * Math.Pow(Math.Abs(this.qyt - (this.qh - this.jh0) - (this.jh0 / 2f)), 2.0) + num;
					if (this.kot == 1 & Module1.ktra == 0)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*(h-h0)^3/12+b*h0^3/12+b1*(h-h0)*(Yt-(h-h0)/2)^2+b*h0*|Yt-(h-h0)-h0/2|^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					if (this.kot == 1 & Module1.ktra == 1)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*(h-h0)^3/12+b*h0^3/12+b1*(h-h0)*(Yt-(h-h0)/2)^2+b*h0*|Yt-(h-h0)-h0/2|^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
			}
		}

		/// <summary>
		/// Reports the long-term moment Ml and, on the wall or pile route, the forces Nl and Nn,
		/// dividing each by the number in kprklkf1. A blank or non-numeric kprklkf1 makes Val
		/// return 0, so the double division yields infinity or NaN instead of throwing.
		/// </summary>
		private void kot_6()
		{
			// A negative qrmmaxcrc3 is clamped to 0 and stored in the field, so Ml falls back to
			// qm divided by the coefficient.
			if (this.qrmmaxcrc3 < 0.0)
			{
				this.qrmmaxcrc3 = 0.0;
			}
			if (this.kot == 1)
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение момента от действия нормативных продолжительных и постоянных нагрузок Ml = " + Strings.Format((this.qm - this.qrmmaxcrc3) / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг*см\r\n";
			}
			// This only appends the note; the method carries on and still writes Ml to Text5.
			if (this.kot == 1 && this.qm - this.qrmmaxcrc3 <= 0.0)
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + " Ml <= 0 - расчет не производим\r\n";
			}
			this.Text5.Text = this.Text5.Text + "Ml = " + Strings.Format((this.qm - this.qrmmaxcrc3) / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг*см\r\n";
			// Same route test as kot_5 but without the qdsvn check, so Nl and Nn are reported even
			// when qdsvn is 0.
			if (this.kot == 1 && (this.kwall1 == 1 || (Strings.Left(Interaction.Command(), 5) == "svaya" && Module1.kcom < 3)))
			{
				// Nl scales qdsvn by qkdsvn, while Nn is qdsvn alone; both use the same divisor as
				// Ml.
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение вертикальной силы от действия нормативных продолжительных и постоянных нагрузок Nl = " + Strings.Format(this.qdsvn * this.qkdsvn / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг\r\n";
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение вертикальной силы от действия всех нормативных нагрузок Nn = " + Strings.Format(this.qdsvn / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг\r\n\r\n";
			}
		}

		/// <summary>
		/// Checks the spacing ishag_1 against a threshold for bar-size index k1_1. Below that
		/// threshold, ishag_1 and ikolst_1 become 0 and s1_proc1 is set to "&lt; 2d". Each
		/// threshold is twice the one proc2 uses for the same index. A spacing equal to the
		/// threshold passes, an index outside 1 to 16 changes nothing, and a pass leaves s1_proc1
		/// as it was. For example, with k1_1 = 6, 23 fails and 24 passes.
		/// </summary>
		private void proc1()
		{
			if (this.k1_1 == 1)
			{
				if (this.ishag_1 < 12)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 2)
			{
				if (this.ishag_1 < 14)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 3)
			{
				if (this.ishag_1 < 16)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 4)
			{
				if (this.ishag_1 < 18)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 5)
			{
				if (this.ishag_1 < 20)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 6)
			{
				if (this.ishag_1 < 24)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 7)
			{
				if (this.ishag_1 < 28)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 8)
			{
				if (this.ishag_1 < 32)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 9)
			{
				if (this.ishag_1 < 36)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 10)
			{
				if (this.ishag_1 < 40)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 11)
			{
				if (this.ishag_1 < 44)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			// From index 12 on, the thresholds step by 6 or 8 instead of 2 or 4.
			if (this.k1_1 == 12)
			{
				if (this.ishag_1 < 50)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 13)
			{
				if (this.ishag_1 < 56)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 14)
			{
				if (this.ishag_1 < 64)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 15)
			{
				if (this.ishag_1 < 72)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			if (this.k1_1 == 16)
			{
				if (this.ishag_1 < 80)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
		}

		/// <summary>
		/// Runs the same test as proc1 with half its thresholds and the label "&lt; d"; for
		/// example, k1_1 = 12 fails below 25.
		/// </summary>
		private void proc2()
		{
			if (this.k1_1 == 1)
			{
				if (this.ishag_1 < 6)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 2)
			{
				if (this.ishag_1 < 7)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 3)
			{
				if (this.ishag_1 < 8)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 4)
			{
				if (this.ishag_1 < 9)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 5)
			{
				if (this.ishag_1 < 10)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 6)
			{
				if (this.ishag_1 < 12)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 7)
			{
				if (this.ishag_1 < 14)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 8)
			{
				if (this.ishag_1 < 16)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 9)
			{
				if (this.ishag_1 < 18)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 10)
			{
				if (this.ishag_1 < 20)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 11)
			{
				if (this.ishag_1 < 22)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 12)
			{
				if (this.ishag_1 < 25)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 13)
			{
				if (this.ishag_1 < 28)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 14)
			{
				if (this.ishag_1 < 32)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 15)
			{
				if (this.ishag_1 < 36)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			if (this.k1_1 == 16)
			{
				if (this.ishag_1 < 40)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
		}

		/// <summary>
		/// The threshold is imd plus proc2's value for the same index, so imd = 30 with k1_1 = 5
		/// fails below 40. The checked block makes an overflowing imd + n throw OverflowException
		/// instead of wrapping.
		/// </summary>
		private void proc3()
		{
			if (this.k1_1 == 1)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 6)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 2)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 7)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 3)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 8)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 4)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 9)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 5)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 10)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 6)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 12)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 7)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 14)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 8)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 16)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 9)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 18)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 10)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 20)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 11)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 22)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 12)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 25)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 13)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 28)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 14)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 32)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 15)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 36)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			if (this.k1_1 == 16)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 40)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
		}

		/// <summary>
		/// Runs exactly proc3's test and differs only in the "&lt; 30+d" label, so any difference
		/// in the limit has to come from the imd value set before the call.
		/// </summary>
		private void proc4()
		{
			if (this.k1_1 == 1)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 6)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 2)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 7)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 3)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 8)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 4)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 9)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 5)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 10)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 6)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 12)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 7)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 14)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 8)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 16)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 9)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 18)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 10)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 20)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 11)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 22)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 12)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 25)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 13)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 28)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 14)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 32)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 15)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 36)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			if (this.k1_1 == 16)
			{
				checked
				{
					if (this.ishag_1 < this.imd + 40)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
		}
	}
}
