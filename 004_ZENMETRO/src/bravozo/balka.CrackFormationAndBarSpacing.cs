using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace bravozo
{
	partial class balka : Form
	{
		private void kot_5()
		{
			bool flag = this.kwall1 == 1 || (Strings.Left(Interaction.Command(), 5) == "svaya" && Module1.kcom < 3);
			if (flag && this.qdsvn != 0.0)
			{
				this.qyt1 = this.qh / 2.0;
				bool flag2 = this.kot == 1;
				if (flag2)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "При симметричном армировании Yt1 = h/2 = " + Strings.Format(this.qyt1, "0.0##") + "см\r\n";
				}
				this.Text5.Text = this.Text5.Text + "Yt1 = " + Strings.Format(this.qyt1, "0.0##") + "см\r\n";
				bool flag3 = this.kfw == 9960 || this.kkonzs == 0;
				if (flag3)
				{
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + this.qalf * this.qasprn1 * Math.Pow(this.qyt1 - Conversion.Val(this.Text1[20].Text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt1 - Conversion.Val(this.Text1[25].Text), 2.0);
				}
				bool flag4 = this.kfw == 9960 && this.kkonzs == 1;
				if (flag4)
				{
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + this.qalf * this.qasprn1 * Math.Pow(this.qyt1 - Conversion.Val(this.Text1[25].Text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt1 - Conversion.Val(this.Text1[20].Text), 2.0);
				}
				bool flag5 = this.kot == 1 & Module1.ktra == 0;
				if (flag5)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):\r\n";
				}
				bool flag6 = this.kot == 1 & Module1.ktra == 1;
				if (flag6)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 6.50 СП 295.1325800.2017):\r\n";
				}
				bool flag7 = this.kot == 1 & Module1.ktra == 0;
				if (flag7)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt1-а)^2+A*As'*(h-Yt1-a')^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
				}
				bool flag8 = this.kot == 1 & Module1.ktra == 1;
				if (flag8)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt1-а)^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
				}
			}
			else
			{
				this.qh = Conversion.Val(this.Text1[0].Text) * 100.0;
				string text = null;
				string text2 = null;
				bool flag9 = this.kkonzs == 0;
				if (flag9)
				{
					text = this.Text1[20].Text;
					text2 = this.Text1[25].Text;
				}
				bool flag10 = this.kfw == 9960 && this.kkonzs == 1;
				if (flag10)
				{
					text = this.Text1[25].Text;
					text2 = this.Text1[20].Text;
				}
				bool flag11 = this.kot == 1;
				if (flag11)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Yt = Sred/Ared = " + Strings.Format(this.qyt, "0.0##") + "см\r\n";
				}
				bool flag12 = this.kot == 1 & Module1.ktra == 0;
				if (flag12)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):\r\n";
				}
				bool flag13 = this.kot == 1 & Module1.ktra == 1;
				if (flag13)
				{
					My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 6.50 СП 295.1325800.2017):\r\n";
				}
				double num = this.qalf * this.qasprn1 * Math.Pow(this.qyt - Conversion.Val(text), 2.0) + this.qalf * this.qasprv1 * Math.Pow(Conversion.Val(this.Text1[0].Text) * 100.0 - this.qyt - Conversion.Val(text2), 2.0);
				bool @checked = this._Toolbar4_Button1.Checked;
				if (@checked)
				{
					this.qired = (Conversion.Val(this.Text1[1].Text) * 100.0 * Math.Pow(Conversion.Val(this.Text1[0].Text), 3.0)) * 1000000.0 / 12.0 + num;
					bool flag14 = this.kot == 1 & Module1.ktra == 0;
					if (flag14)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					bool flag15 = this.kot == 1 & Module1.ktra == 1;
					if (flag15)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h*h*h/12+A*As*(Yt-а)^2 =" + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				bool checked2 = this._Toolbar4_Button2.Checked;
				if (checked2)
				{
					this.qired = (double)this.jb * Math.Pow((double)this.jh1, 3.0) / 12.0 + this.qb * Math.Pow((double)this.jh0, 3.0) / 12.0 + (double)this.jb_ * Math.Pow((double)this.jhf, 3.0) / 12.0 + (double)(this.jb * this.jh1) * Math.Pow(this.qyt - (double)(this.jh1 / 2f), 2.0) + this.qb * (double)this.jh0 * Math.Pow(Math.Abs(this.qyt - (double)this.jh1 - (double)(this.jh0 / 2f)), 2.0) + (double)(this.jb_ * this.jhf) * Math.Pow(this.qh - this.qyt - (double)(this.jhf / 2f), 2.0) + num;
					bool flag16 = this.kot == 1 & Module1.ktra == 0;
					if (flag16)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*h1^3/12+b*h0^3/12+bf*hf^3/12+b1*h1*(Yt-h1/2)^2+b*h0*|Yt-h1-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					bool flag17 = this.kot == 1 & Module1.ktra == 1;
					if (flag17)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*h1^3/12+b*h0^3/12+bf*hf^3/12+b1*h1*(Yt-h1/2)^2+b*h0*|Yt-h1-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				bool checked3 = this._Toolbar4_Button3.Checked;
				if (checked3)
				{
					this.qired = this.qb * Math.Pow((double)this.jh0, 3.0) / 12.0 + (double)this.jb_ * Math.Pow((double)this.jhf, 3.0) / 12.0 + this.qb * (double)this.jh0 * Math.Pow(Math.Abs(this.qyt - (double)(this.jh0 / 2f)), 2.0) + (double)(this.jb_ * this.jhf) * Math.Pow(this.qh - this.qyt - (double)(this.jhf / 2f), 2.0) + num;
					bool flag18 = this.kot == 1 & Module1.ktra == 0;
					if (flag18)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h0^3/12+bf*hf^3/12+b*h0*|Yt-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					bool flag19 = this.kot == 1 & Module1.ktra == 1;
					if (flag19)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b*h0^3/12+bf*hf^3/12+b*h0*|Yt-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
				bool checked4 = this._Toolbar4_Button4.Checked;
				if (checked4)
				{
					this.qired = (double)this.jb * Math.Pow(this.qh - (double)this.jh0, 3.0) / 12.0 + this.qb * Math.Pow((double)this.jh0, 3.0) / 12.0 + (double)this.jb * (this.qh - (double)this.jh0) * Math.Pow(this.qyt - (this.qh - (double)this.jh0) / 2.0, 2.0) + this.qb * (double)this.jh0 * Math.Pow(Math.Abs(this.qyt - (this.qh - (double)this.jh0) - (double)(this.jh0 / 2f)), 2.0) + num;
					bool flag20 = this.kot == 1 & Module1.ktra == 0;
					if (flag20)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*(h-h0)^3/12+b*h0^3/12+b1*(h-h0)*(Yt-(h-h0)/2)^2+b*h0*|Yt-(h-h0)-h0/2|^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
					bool flag21 = this.kot == 1 & Module1.ktra == 1;
					if (flag21)
					{
						My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Ired = b1*(h-h0)^3/12+b*h0^3/12+b1*(h-h0)*(Yt-(h-h0)/2)^2+b*h0*|Yt-(h-h0)-h0/2|^2+A*As*(Yt-а)^2 = " + Strings.Format(this.qired, "0.0##") + "см4\r\n";
					}
				}
			}
		}

		private void kot_6()
		{
			bool flag = this.qrmmaxcrc3 < 0.0;
			if (flag)
			{
				this.qrmmaxcrc3 = 0.0;
			}
			bool flag2 = this.kot == 1;
			if (flag2)
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение момента от действия нормативных продолжительных и постоянных нагрузок Ml = " + Strings.Format((this.qm - this.qrmmaxcrc3) / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг*см\r\n";
			}
			bool flag3 = this.kot == 1 && this.qm - this.qrmmaxcrc3 <= 0.0;
			if (flag3)
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + " Ml <= 0 - расчет не производим\r\n";
			}
			this.Text5.Text = this.Text5.Text + "Ml = " + Strings.Format((this.qm - this.qrmmaxcrc3) / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг*см\r\n";
			bool flag4 = this.kot == 1 && (this.kwall1 == 1 || (Strings.Left(Interaction.Command(), 5) == "svaya" && Module1.kcom < 3));
			if (flag4)
			{
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение вертикальной силы от действия нормативных продолжительных и постоянных нагрузок Nl = " + Strings.Format(this.qdsvn * (double)this.qkdsvn / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг\r\n";
				My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение вертикальной силы от действия всех нормативных нагрузок Nn = " + Strings.Format(this.qdsvn / Conversion.Val(this.kprklkf1.Text), "0.0##") + "кг\r\n\r\n";
			}
		}

		private void proc1()
		{
			bool flag = this.k1_1 == 1;
			if (flag)
			{
				bool flag2 = this.ishag_1 < 12;
				if (flag2)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag3 = this.k1_1 == 2;
			if (flag3)
			{
				bool flag4 = this.ishag_1 < 14;
				if (flag4)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag5 = this.k1_1 == 3;
			if (flag5)
			{
				bool flag6 = this.ishag_1 < 16;
				if (flag6)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag7 = this.k1_1 == 4;
			if (flag7)
			{
				bool flag8 = this.ishag_1 < 18;
				if (flag8)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag9 = this.k1_1 == 5;
			if (flag9)
			{
				bool flag10 = this.ishag_1 < 20;
				if (flag10)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag11 = this.k1_1 == 6;
			if (flag11)
			{
				bool flag12 = this.ishag_1 < 24;
				if (flag12)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag13 = this.k1_1 == 7;
			if (flag13)
			{
				bool flag14 = this.ishag_1 < 28;
				if (flag14)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag15 = this.k1_1 == 8;
			if (flag15)
			{
				bool flag16 = this.ishag_1 < 32;
				if (flag16)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag17 = this.k1_1 == 9;
			if (flag17)
			{
				bool flag18 = this.ishag_1 < 36;
				if (flag18)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag19 = this.k1_1 == 10;
			if (flag19)
			{
				bool flag20 = this.ishag_1 < 40;
				if (flag20)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag21 = this.k1_1 == 11;
			if (flag21)
			{
				bool flag22 = this.ishag_1 < 44;
				if (flag22)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag23 = this.k1_1 == 12;
			if (flag23)
			{
				bool flag24 = this.ishag_1 < 50;
				if (flag24)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag25 = this.k1_1 == 13;
			if (flag25)
			{
				bool flag26 = this.ishag_1 < 56;
				if (flag26)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag27 = this.k1_1 == 14;
			if (flag27)
			{
				bool flag28 = this.ishag_1 < 64;
				if (flag28)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag29 = this.k1_1 == 15;
			if (flag29)
			{
				bool flag30 = this.ishag_1 < 72;
				if (flag30)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
			bool flag31 = this.k1_1 == 16;
			if (flag31)
			{
				bool flag32 = this.ishag_1 < 80;
				if (flag32)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< 2d";
				}
			}
		}

		private void proc2()
		{
			bool flag = this.k1_1 == 1;
			if (flag)
			{
				bool flag2 = this.ishag_1 < 6;
				if (flag2)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag3 = this.k1_1 == 2;
			if (flag3)
			{
				bool flag4 = this.ishag_1 < 7;
				if (flag4)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag5 = this.k1_1 == 3;
			if (flag5)
			{
				bool flag6 = this.ishag_1 < 8;
				if (flag6)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag7 = this.k1_1 == 4;
			if (flag7)
			{
				bool flag8 = this.ishag_1 < 9;
				if (flag8)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag9 = this.k1_1 == 5;
			if (flag9)
			{
				bool flag10 = this.ishag_1 < 10;
				if (flag10)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag11 = this.k1_1 == 6;
			if (flag11)
			{
				bool flag12 = this.ishag_1 < 12;
				if (flag12)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag13 = this.k1_1 == 7;
			if (flag13)
			{
				bool flag14 = this.ishag_1 < 14;
				if (flag14)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag15 = this.k1_1 == 8;
			if (flag15)
			{
				bool flag16 = this.ishag_1 < 16;
				if (flag16)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag17 = this.k1_1 == 9;
			if (flag17)
			{
				bool flag18 = this.ishag_1 < 18;
				if (flag18)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag19 = this.k1_1 == 10;
			if (flag19)
			{
				bool flag20 = this.ishag_1 < 20;
				if (flag20)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag21 = this.k1_1 == 11;
			if (flag21)
			{
				bool flag22 = this.ishag_1 < 22;
				if (flag22)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag23 = this.k1_1 == 12;
			if (flag23)
			{
				bool flag24 = this.ishag_1 < 25;
				if (flag24)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag25 = this.k1_1 == 13;
			if (flag25)
			{
				bool flag26 = this.ishag_1 < 28;
				if (flag26)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag27 = this.k1_1 == 14;
			if (flag27)
			{
				bool flag28 = this.ishag_1 < 32;
				if (flag28)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag29 = this.k1_1 == 15;
			if (flag29)
			{
				bool flag30 = this.ishag_1 < 36;
				if (flag30)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
			bool flag31 = this.k1_1 == 16;
			if (flag31)
			{
				bool flag32 = this.ishag_1 < 40;
				if (flag32)
				{
					this.ishag_1 = 0;
					this.ikolst_1 = 0;
					this.s1_proc1 = "< d";
				}
			}
		}

		private void proc3()
		{
			bool flag = this.k1_1 == 1;
			if (flag)
			{
				checked
				{
					bool flag2 = this.ishag_1 < this.imd + 6;
					if (flag2)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag3 = this.k1_1 == 2;
			if (flag3)
			{
				checked
				{
					bool flag4 = this.ishag_1 < this.imd + 7;
					if (flag4)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag5 = this.k1_1 == 3;
			if (flag5)
			{
				checked
				{
					bool flag6 = this.ishag_1 < this.imd + 8;
					if (flag6)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag7 = this.k1_1 == 4;
			if (flag7)
			{
				checked
				{
					bool flag8 = this.ishag_1 < this.imd + 9;
					if (flag8)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag9 = this.k1_1 == 5;
			if (flag9)
			{
				checked
				{
					bool flag10 = this.ishag_1 < this.imd + 10;
					if (flag10)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag11 = this.k1_1 == 6;
			if (flag11)
			{
				checked
				{
					bool flag12 = this.ishag_1 < this.imd + 12;
					if (flag12)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag13 = this.k1_1 == 7;
			if (flag13)
			{
				checked
				{
					bool flag14 = this.ishag_1 < this.imd + 14;
					if (flag14)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag15 = this.k1_1 == 8;
			if (flag15)
			{
				checked
				{
					bool flag16 = this.ishag_1 < this.imd + 16;
					if (flag16)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag17 = this.k1_1 == 9;
			if (flag17)
			{
				checked
				{
					bool flag18 = this.ishag_1 < this.imd + 18;
					if (flag18)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag19 = this.k1_1 == 10;
			if (flag19)
			{
				checked
				{
					bool flag20 = this.ishag_1 < this.imd + 20;
					if (flag20)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag21 = this.k1_1 == 11;
			if (flag21)
			{
				checked
				{
					bool flag22 = this.ishag_1 < this.imd + 22;
					if (flag22)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag23 = this.k1_1 == 12;
			if (flag23)
			{
				checked
				{
					bool flag24 = this.ishag_1 < this.imd + 25;
					if (flag24)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag25 = this.k1_1 == 13;
			if (flag25)
			{
				checked
				{
					bool flag26 = this.ishag_1 < this.imd + 28;
					if (flag26)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag27 = this.k1_1 == 14;
			if (flag27)
			{
				checked
				{
					bool flag28 = this.ishag_1 < this.imd + 32;
					if (flag28)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag29 = this.k1_1 == 15;
			if (flag29)
			{
				checked
				{
					bool flag30 = this.ishag_1 < this.imd + 36;
					if (flag30)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
			bool flag31 = this.k1_1 == 16;
			if (flag31)
			{
				checked
				{
					bool flag32 = this.ishag_1 < this.imd + 40;
					if (flag32)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 25+d";
					}
				}
			}
		}

		private void proc4()
		{
			bool flag = this.k1_1 == 1;
			if (flag)
			{
				checked
				{
					bool flag2 = this.ishag_1 < this.imd + 6;
					if (flag2)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag3 = this.k1_1 == 2;
			if (flag3)
			{
				checked
				{
					bool flag4 = this.ishag_1 < this.imd + 7;
					if (flag4)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag5 = this.k1_1 == 3;
			if (flag5)
			{
				checked
				{
					bool flag6 = this.ishag_1 < this.imd + 8;
					if (flag6)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag7 = this.k1_1 == 4;
			if (flag7)
			{
				checked
				{
					bool flag8 = this.ishag_1 < this.imd + 9;
					if (flag8)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag9 = this.k1_1 == 5;
			if (flag9)
			{
				checked
				{
					bool flag10 = this.ishag_1 < this.imd + 10;
					if (flag10)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag11 = this.k1_1 == 6;
			if (flag11)
			{
				checked
				{
					bool flag12 = this.ishag_1 < this.imd + 12;
					if (flag12)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag13 = this.k1_1 == 7;
			if (flag13)
			{
				checked
				{
					bool flag14 = this.ishag_1 < this.imd + 14;
					if (flag14)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag15 = this.k1_1 == 8;
			if (flag15)
			{
				checked
				{
					bool flag16 = this.ishag_1 < this.imd + 16;
					if (flag16)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag17 = this.k1_1 == 9;
			if (flag17)
			{
				checked
				{
					bool flag18 = this.ishag_1 < this.imd + 18;
					if (flag18)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag19 = this.k1_1 == 10;
			if (flag19)
			{
				checked
				{
					bool flag20 = this.ishag_1 < this.imd + 20;
					if (flag20)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag21 = this.k1_1 == 11;
			if (flag21)
			{
				checked
				{
					bool flag22 = this.ishag_1 < this.imd + 22;
					if (flag22)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag23 = this.k1_1 == 12;
			if (flag23)
			{
				checked
				{
					bool flag24 = this.ishag_1 < this.imd + 25;
					if (flag24)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag25 = this.k1_1 == 13;
			if (flag25)
			{
				checked
				{
					bool flag26 = this.ishag_1 < this.imd + 28;
					if (flag26)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag27 = this.k1_1 == 14;
			if (flag27)
			{
				checked
				{
					bool flag28 = this.ishag_1 < this.imd + 32;
					if (flag28)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag29 = this.k1_1 == 15;
			if (flag29)
			{
				checked
				{
					bool flag30 = this.ishag_1 < this.imd + 36;
					if (flag30)
					{
						this.ishag_1 = 0;
						this.ikolst_1 = 0;
						this.s1_proc1 = "< 30+d";
					}
				}
			}
			bool flag31 = this.k1_1 == 16;
			if (flag31)
			{
				checked
				{
					bool flag32 = this.ishag_1 < this.imd + 40;
					if (flag32)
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
