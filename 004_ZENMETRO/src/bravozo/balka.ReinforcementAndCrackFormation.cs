/*
 * Compute the limits and section properties for the reinforced-concrete check, fill the report,
 * and copy stored settings into another form. gran sets the boundary value qsr and its work value
 * qar, and nemetal later compares qrx/qh0 against qsr. ddkk sets the reinforcement area qasvn.
 * kot_1 to kot_4 write the crack-formation part of the report into Form3.R1 when kot is 1, with
 * short results in Text5. kot_2 can zero qasprv1, and kot_3 reads it, so kot_2 has to run first.
 * kot_4 compares loads with qncrc and qmcrc1, which must already be set.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace bravozo
{
    internal partial class balka : Form
    {
        /// <summary>
        /// Computes qsr as the hthy[4] value divided by 1 + qra/les/hthy[2], which the report
        /// prints as Er = k/(1+Rs/Es/e). It then applies an optional reduction and derives qar.
        /// serr holds the reduction factor as text, and it stays empty when no reduction applies.
        /// </summary>
        private void gran()
        {
            // A zero hthy[2] value or a zero Module1.les makes the divisor infinite, so qsr
            // becomes zero.
            qsr = Conversion.Val(hthy[4].Text) / (1 + qra / Module1.les / Conversion.Val(hthy[2].Text));
            serr = "";
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Граничная относительная высота сжатой зоны (формула 8.1)" + s13;
            }
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Er = " + Strings.Format(Conversion.Val(hthy[4].Text), "0.0000") + "/(1+Rs/Es/" + Strings.Format(Conversion.Val(hthy[2].Text), "0.0000") + ") = " + Strings.Format(qsr, "0.0####") + s13;
            }
            // Command8 values 7, 8 and 9 scale qsr by 0.85, 0.7 and 0.5. Any other value leaves it
            // unscaled. The scaled qsr is the one stored and the one that feeds qar.
            if (Conversion.Val(Command8.Text) == 7)
            {
                qsr *= 0.85d;
                serr = "0.85";
            }
            if (Conversion.Val(Command8.Text) == 8)
            {
                qsr *= 0.7d;
                serr = "0.7";
            }
            if (Conversion.Val(Command8.Text) == 9)
            {
                qsr *= 0.5d;
                serr = "0.5";
            }
            // The correction line is written only when a factor was applied, which is the only
            // case where serr is non-empty.
            if (Operators.CompareString(serr, "", false) != 0 & kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Согласно требований СП 14.13330.2014 п.6.7.2 с учетом поправочного коэффициента " + serr + " Er=" + Strings.Format(qsr, "0.0####") + s13;
            }
            // For example, qsr = 0.5 gives qar = 0.5 * (1 - 0.25) = 0.375.
            qar = qsr * (1 - 0.5d * qsr);
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Аr=Er*(1-0.5*Er)=" + Strings.Format(qar, "0.0####") + s13;
            }

        }

        /// <summary>
        /// Appends a dash line to each of the three output boxes, so all three grow by one row
        /// together.
        /// </summary>
        private void vnvn()
        {
            Text3.Text = Text3.Text + "-\r\n";
            Text4.Text = Text4.Text + "-\r\n";
            Text6.Text = Text6.Text + "-\r\n";
        }

        /// <summary>
        /// Same as vnvn, but the new row is blank.
        /// </summary>
        private void ljk1()
        {
            Text3.Text = Text3.Text + "\r\n";
            Text4.Text = Text4.Text + "\r\n";
            Text6.Text = Text6.Text + "\r\n";
        }

        /// <summary>
        /// Sets qasvn, the reinforcement area, from a percentage of the section qh*qb. When the
        /// Module1.kcom test passes, it instead uses krst times the ksvpl value set by jnnj. ssvaya
        /// always holds qasvn as text.
        /// </summary>
        private void ddkk()
        {
            ksvpl1 = -333;

            // A positive percentage is applied directly. For example, qh = 50, qb = 30 and pra =
            // 0.2 give 1500 * 0.2 / 100 = 3. A negative pra matches neither branch, so qasvn keeps
            // its previous value.
            if (Conversion.Val(pra.Text) > 0)
            {
                qasvn = qh * qb * Conversion.Val(pra.Text) / 100d;
            }

            // A zero pra falls back to 0.1 percent, so the same 50 by 30 section gets 1.5.
            if (Conversion.Val(pra.Text) == 0)
            {
                qasvn = qh * qb * 0.001d;
            }

            ssvaya = Conversions.ToString(qasvn);
            // Taken when kcom is 1, or when kcom is 2 with a nonzero krst and ks77 = 1. In either
            // case the percentage result is replaced.
            if (Module1.kcom == 1 | (Module1.kcom == 2 & !(Conversion.Val(krst.Text) == 0d) & ks77 == 1))
            {
                // ksvpl is saved before jnnj runs and restored afterwards. The value jnnj leaves
                // in ksvpl is used only for this one formula.
                short ksvplkoi = ksvpl;
                jnnj();
                qasvn = Conversion.Val(krst.Text) * ksvpl / 10d;
                ssvaya = Conversions.ToString(qasvn);
                ksvpl = ksvplkoi;
            }

            else
            {
                // This line is appended whatever the value of kot, unlike most report lines. isttt
                // = 1 records that the percentage result was kept.
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Диаметр принимаем по минимальному проценту армирования" + "\r\n";
                isttt = 1;
            }

        }

        /// <summary>
        /// Copies the 36 entries of Text7 into Fm4. Indexes 0 to 9 go to the matching Text3 boxes,
        /// and the higher indexes set toolbar buttons, check boxes, option buttons and text boxes.
        /// </summary>
        private void mcmc()
        {
            short i = 0;

            do
            {
                // Index i < 10 maps one-to-one to Fm4.Text3[i]. The switch then ignores those
                // indexes, because it has no case for them.
                if (i < 10)
                {
                    bravozo.My.MyProject.Forms.Fm4.Text3[i].Text = Text7[i].Text;
                }

                switch (i)
                {
                    // Indexes 10 to 21 run in groups of three over Tb1[0] to Tb1[3], items 1 to 3,
                    // so Tb1 index = (i-10)/3 and item = (i-10)%3+1. A button is checked when Val
                    // of the text is nonzero, so "1" checks it and "0", an empty box or
                    // non-numeric text unchecks it.
                    case 10:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[0].Items[1]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 11:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[0].Items[2]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 12:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[0].Items[3]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 13:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[1].Items[1]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 14:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[1].Items[2]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 15:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[1].Items[3]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 16:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[2].Items[1]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 17:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[2].Items[2]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 18:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[2].Items[3]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 19:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[3].Items[1]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 20:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[3].Items[2]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 21:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tb1[3].Items[3]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    // Index 22 is read by the loop but sets nothing.
                    case 22:
                        {
                            break;
                        }
                    case 23:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tbr1.Items[4]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 24:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tbr1.Items[5]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 25:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tbr2.Items[1]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 26:
                        {
                            ((ToolStripButton)bravozo.My.MyProject.Forms.Fm4.Tbr2.Items[2]).Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 27:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Ch1.Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 28:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Ch2.Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }

                    case 29:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Text3[10].Text = Text7[i].Text;
                            break;
                        }

                    case 30:
                        {
                            // Unlike the other flags, indexes 30 and 31 parse the text with
                            // Conversions.ToBoolean. The text must be True/False or a number, not
                            // arbitrary text.
                            bravozo.My.MyProject.Forms.Fm4.Op1.Checked = Conversions.ToBoolean(Text7[i].Text);
                            break;
                        }

                    case 31:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Op2.Checked = Conversions.ToBoolean(Text7[i].Text);
                            break;
                        }

                    case 32:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Ch3.Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }


                    case 33:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Ch4.Checked = !(Conversion.Val(Text7[i].Text) == 0d);
                            break;
                        }


                    case 34:
                        {
                            // Indexes 34 and 35 read the named boxes _Text7_34 and _Text7_35
                            // directly, not Text7[i].
                            bravozo.My.MyProject.Forms.Fm4.Text3[11].Text = _Text7_34.Text;
                            break;
                        }


                    case 35:
                        {
                            bravozo.My.MyProject.Forms.Fm4.Text3[12].Text = _Text7_35.Text;
                            break;
                        }
                }

                i = checked((short)(i + 1));
            }
            while (i <= 35);
        }

        /// <summary>
        /// Only when both ergr and dfr are checked, clears the 16 option buttons Option3[0] to
        /// Option3[15] and sets Module1.kchr and Module1.kchs to -1. Option3 therefore needs at
        /// least 16 elements.
        /// </summary>
        private void roror()
        {
            if (ergr.Checked & dfr.Checked)
            {
                short i = 0;

                do
                {
                    Option3[i].Checked = false;
                    Module1.kchr = -1;
                    Module1.kchs = -1;
                    i = checked((short)(i + 1));
                }
                while (i <= 15);
            }
        }

        /// <summary>
        /// Writes only report text. qncrc must already hold the crack-formation force in the units
        /// printed after dividing by 1000. Nothing is written when kot is not 1.
        /// </summary>
        private void kot_1()
        {
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Продольная сила образования трещин с учетом неупругих деформаций растянутого бетона:" + "\r\n";
            }

            // With ks77 = 1 the formula is shown with Ks. Module1.iarm_sva = 0 then points to the
            // Ks value in the pod-column part of the report, and any other value points to the
            // pile part. Otherwise the fixed 0.5 is shown, with a note that only top and bottom
            // bars are counted.
            if (kot == 1 & ks77 == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Ncrc = b*h*Rbt,ser+200*As/Ks = " + Strings.Format(qncrc / 1000, "0.0##") + "т" + "\r\n";
            }

            if (kot == 1 & ks77 == 1 & Module1.iarm_sva == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Ks смотрите выше по тексту в расчете подколонника" + "\r\n";

            }
            if (kot == 1 & ks77 == 1 & !(Module1.iarm_sva == 0))
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Ks смотрите выше по тексту в расчете сваи" + "\r\n";
            }
            if (kot == 1 & !(ks77 == 1))
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Ncrc = b*h*Rbt,ser+200*As/0.5 = " + Strings.Format(qncrc / 1000, "0.0##") + "т" + "\r\n";

            }
            if (kot == 1 & !(ks77 == 1))
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "В расчете учтены только стержни по верхней и нижней грани" + "\r\n";

            }

        }

        /// <summary>
        /// Writes the crack-formation headings. For Module1.ktra = 1, it can also drop the
        /// compressed reinforcement.
        /// </summary>
        private void kot_2()
        {
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n" + "***Выполняем расчет на трещинообразование " + sqmm + "***" + "\r\n" + "\r\n";

            }
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n" + "[Расчет железобетонного сечения на образование трещин согласно требований СП63.13330.2018 п.8.2.4...8.2.14]" + "\r\n" + "\r\n";

            }
            // qrkv * qrdv > 0 holds only when both are nonzero with the same sign. qasprv1 is then
            // set to zero even when kot is 0, so the static moment in kot_3 leaves out As'.
            if (Module1.ktra == 1 & qrkv * qrdv > 0)
            {
                qasprv1 = 0d;
                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Согласно требований СП 295.1325800.2017 расчет выполняем без учета сжатой арматуры" + "\r\n";

                }
            }

        }

        /// <summary>
        /// Reports the section data and computes qsred1, the static moment of the whole transformed
        /// section about the tension face. qsred1 is the concrete moment of the shape chosen on
        /// Toolbar4 plus the reinforcement term a.
        /// </summary>
        private void kot_3()
        {
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициент привидения арматуры к бетону A = Es/Eb = " + Strings.Format(qalf1, "0.0##") + "\r\n";

            }
            // Runs only when the command line starts with exactly "svaya" (case-sensitive), with
            // kcom <= 2, Module1.i_kvbur = 2 and Module1.iarm_sva = 1.
            if (Operators.CompareString(Strings.Left(Interaction.Command(), 5), "svaya", false) == 0 & Module1.kcom <= 2 & Module1.i_kvbur == 2 & Module1.iarm_sva == 1)
            {
                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n" + "Количество стержней в свае: " + Strings.Format(Module1.i_bur_kol_obrovik, "0") + "шт." + "\r\n";

                }
                if (kot == 1)
                {
                    // The per-face count is the total divided by 4, so 10 bars report 2.5.
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем количество стержней по грани: " + Strings.Format(Module1.i_bur_kol_obrovik / 4d, "0.0##") + "шт." + "\r\n" + "\r\n";
                }
            }

            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь растянутой арматуры Аs = " + Strings.Format(qasprn1, "0.0##") + "см2" + "\r\n";

            }


            // This is the same test kot_4 uses to choose the axial-tension check, written there as
            // kcom < 3. The two agree for whole-number kcom. When the test holds, As is given for
            // one face and As' is not reported.
            if ((kwall1 == 1 || (Operators.CompareString(Strings.Left(Interaction.Command(), 5), "svaya", false) == 0 & Module1.kcom <= 2)) & qm_1 <= 1 & qdsvn < 0)
            {

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь As дана по одной грани" + "\r\n";

                }
            }

            else if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь сжатой (менее растянутой) арматуры Аs' = " + Strings.Format(qasprv1, "0.0##") + "см2" + "\r\n";

            }


            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь бетонного сечения Ab = " + Strings.Format(qared2, "0.0##") + "см2" + "\r\n";

            }


            if (kot == 1 & Module1.ktra == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь приведенного сечения (формула 8.126) Ared = Ab+A*As+A*As' =" + Strings.Format(qared1, "0.0##") + "см2" + "\r\n";

            }

            if (kot == 1 & Module1.ktra == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь приведенного сечения (формула 6.51 СП 295.1325800.2017) Ared = Ab+A*As =" + Strings.Format(qared1, "0.0##") + "см2" + "\r\n";

            }

            Text5.Text = Text5.Text + "\r\n" + "Расчет на трещинообразование:" + "\r\n";
            Text5.Text = Text5.Text + "Ared = " + Strings.Format(qared1, "0.0##") + "см2" + "\r\n";

            string sHd = default;

            // sHd is the distance used for As. It comes from Text1[20] unless kfw is 9960 with
            // kkonzs = 1, in which case it comes from Text1[25]. When kfw is 9960 and kkonzs is
            // neither 0 nor 1, sHd keeps its default.
            if (kkonzs == 0 || kfw != 9960)
            {
                sHd = Text1[20].Text;
            }

            if (kfw == 9960 & kkonzs == 1)
            {
                sHd = Text1[25].Text;
            }

            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Статический момент полного приведенного сечения относительно растянутой грани:" + "\r\n";
            }

            double a;

            // Reinforcement term: As * alpha * sHd plus As' * alpha * (h - sHd). Here h is the
            // Text1[0] value times 100, so with qasprv1 = 0 only the As term remains.
            a = qasprn1 * qalf1 * Conversion.Val(sHd) + qasprv1 * qalf1 * (Conversion.Val(Text1[0].Text) * 100d - Conversion.Val(sHd));

            // Each checked Toolbar4 button overwrites qsred1 in turn, so the last checked one
            // wins. If none is checked, qsred1 keeps its previous value, although Text5 still
            // prints it.
            if (_Toolbar4_Button1.Checked)
            {
                // Rectangle b*h*h/2, with Text1[0] and Text1[1] scaled by 100. For example, 0.5
                // and 0.3 give 0.25 * 10000 / 2 * 30 = 37500.
                qsred1 = Math.Pow(Conversion.Val(Text1[0].Text), 2d) * 10000d / 2d * Conversion.Val(Text1[1].Text) * 100d + a;

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Sred = b*h*h*0.5+A*As*а+A*As'*(h-a') =" + Strings.Format(qsred1, "0.0##") + "см3" + "\r\n";

                }
            }

            if (_Toolbar4_Button2.Checked)
            {
                // Three stacked rectangles, each taken as area times its centroid height above the
                // tension face: the jb by jh1 bottom part, the qb by jh0 web above it, and the jb_
                // by jhf top part above both.
                qsred1 = jb * jh1 * jh1 / 2f + qb * jh0 * (jh0 / 2f + jh1) + jb_ * jhf * (jh1 + jh0 + jhf / 2f) + a;

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Sred = b1*h1*h1*0.5+b*h0*(h0/2+h1)+bf*hf*(h1+h0+hf/2)+A*As*а+A*As'*(h-a') =" + Strings.Format(qsred1, "0.0##") + "см3" + "\r\n";

                }
            }

            if (_Toolbar4_Button3.Checked)
            {
                // Web plus top flange, with no bottom part. The flange centroid sits at jh0 +
                // jhf/2.
                qsred1 = qb * jh0 * jh0 / 2d + jb_ * jhf * (jh0 + jhf / 2f) + a;

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Sred = b*h0*h0/2+bf*hf*(h0+hf/2)+A*As*а+A*As'*(h-a') =" + Strings.Format(qsred1, "0.0##") + "см3" + "\r\n";

                }
            }

            if (_Toolbar4_Button4.Checked)
            {
                // The bottom part's height is qh - jh0, so it depends on qh and jh0 being
                // consistent.
                qsred1 = jb * (qh - jh0) * (qh - jh0) / 2d + qb * jh0 * (jh0 / 2f + (qh - jh0)) + a;

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Sred = b1*(h-h0)*(h-h0)*0.5+b*h0*(h0/2+(h-h0))+A*As*а+A*As'*(h-a') =" + Strings.Format(qsred1, "0.0##") + "см3" + "\r\n";

                }
            }

            Text5.Text = Text5.Text + "Sred = " + Strings.Format(qsred1, "0.0##") + "см3" + "\r\n";
        }

        /// <summary>
        /// Decides whether a crack-opening check is needed, comparing the load divided by the
        /// kprklkf1 value K with the cracking resistance. On a pass, Text23 and Text24 turn green
        /// and qkitr and qkitr1 are set to 0. On a fail, ikot4 is set to 1. ikot4 is never cleared
        /// here, so after a pass it keeps whatever value it had.
        /// </summary>
        private void kot_4()
        {

            // Axial tension (qdsvn < 0 with qm_1 <= 1, for walls or "svaya" runs) is checked
            // against qncrc. Every other case is checked as bending against qmcrc1.
            if ((kwall1 == 1 || (Operators.CompareString(Strings.Left(Interaction.Command(), 5), "svaya", false) == 0 & Module1.kcom < 3)) & qm_1 <= 1 & qdsvn < 0)
            {

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Расчетное растягивающее усилие N = " + Strings.Format(qdsvn / 1000, "0.0") + "т" + "\r\n";
                }

                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Проверяем условие (8.117) Ncrc > |N|/К = " + Strings.Format(Math.Abs(qdsvn / Conversion.Val(kprklkf1.Text)) / 1000, "0.0") + "т" + "\r\n";

                }

                // Pass when |N|/K < Ncrc. For example, N = -20000 with K = 1.25 gives 16000, which
                // passes if qncrc is 18000. A K of zero makes the quotient infinite, so the check
                // fails.
                if (Math.Abs(qdsvn) / Conversion.Val(kprklkf1.Text) < qncrc || qdsvn == 0d)
                {
                    if (kot == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Условие выполняется - расчет по раскрытию трещин не требуется" + "\r\n";

                    }
                    // 0x00FF00 is green as an OLE color. This tension branch adds nothing to
                    // Text5, unlike the bending branch.
                    Text23.BackColor = ColorTranslator.FromOle(0x00ff00);
                    Text23.Text = "М < Mcrc";
                    Text24.BackColor = ColorTranslator.FromOle(0x00ff00);
                    Text24.Text = "М < Mcrc";
                    qkitr = 0d;

                    qkitr1 = 0d;
                }

                else
                {

                    if (kot == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Неравенство не выполняется - требуется расчет по раскрытию трещин" + "\r\n";
                    }
                    // A fail leaves qkitr, qkitr1 and the colors of Text23 and Text24 as they
                    // were.
                    ikot4 = 1;
                }


            }

            else
            {
                if (kot == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Проверяем условие (8.116) Mcrc > М/К = " + Strings.Format(qm_1 / Conversion.Val(kprklkf1.Text), "0.0") + "кг*см" + "\r\n";

                }



                // Pass when M/K < Mcrc. For example, qm_1 = 300000 with K = 1.2 gives 250000,
                // which passes against qmcrc1 = 280000. Equality counts as a fail.
                if (qm_1 / Conversion.Val(kprklkf1.Text) < qmcrc1)
                {

                    if (kot == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Условие выполняется - расчет по раскрытию трещин не требуется" + "\r\n";
                    }

                    Text5.Text = Text5.Text + "М/K < Mcrc - расчет по раскрытию трещин не требуется" + "\r\n";
                    Text23.BackColor = ColorTranslator.FromOle(0x00ff00);
                    Text23.Text = "М < Mcrc";
                    Text24.BackColor = ColorTranslator.FromOle(0x00ff00);
                    Text24.Text = "М < Mcrc";
                    qkitr = 0d;

                    qkitr1 = 0d;
                }

                else

                {
                    // Marks that a crack-opening calculation is required, and Text5 records it.
                    ikot4 = 1;
                    if (kot == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется - требуется расчет по раскрытию трещин" + "\r\n";
                    }


                    Text5.Text = Text5.Text + "М/K >= Mcrc - требуется расчет по раскрытию трещин" + "\r\n";
                }

            }

        }

    }
}
