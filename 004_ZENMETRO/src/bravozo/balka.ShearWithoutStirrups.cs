/*
 * Checks whether a concrete section can carry shear without designed transverse reinforcement.
 * Each step is written to the Text5 result box and, when kot is 1, also to the Form3.R1 report.
 * The method reads shared form fields: loads q, q55 and qmax, geometry qh0 and qb, strength qrbt
 * and the factors qfn22 and qfn2. It may average a varying load, then rescales q, q55 and q11 in
 * place, runs the 2.5*Rbt*b*h0 limit check, and then one of three checks: a user-given C and Q, a
 * slab, or a beam. The resulting utilisation ratio goes into Qbm and is shown in Text8[3]; konstr
 * is set to 1 only on the passing paths.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace bravozo
{
    internal partial class balka : System.Windows.Forms.Form
    {
        /// <summary>
        /// Works by side effects only: it appends text, overwrites q, q55, q11, qmax, qc, qras and
        /// qxop, and recolours Text8[3]. Because q is divided by 100 in place, a second call
        /// without reloading q would divide it again. Control leaves through the labels at the end
        /// rather than by return.
        /// </summary>
        private void qqqw()
        {
            // Qbm holds demand divided by capacity; it starts at 0, so the first check sets it and
            // later passing checks can only raise it.
            double Qbm = default;
            // qqq is the projection length C used by the slab and beam formulas; it stays 0 on the
            // user-given C path, which uses qc instead.
            double qqq = default;
            // Prints the support shear unless ssoob starts with "Плита" and qx equals 1 at the
            // same time. Any other value of ssoob, or qx other than 1, lets the block run.
            if (Operators.CompareString(Strings.Left(ssoob, 5), "Плита", false) != 0 | qx != 1 & Operators.CompareString(Strings.Left(ssoob, 5), "Плита", false) == 0)
            {
                // Conversion.Int(x*1000)/1000 truncates to three decimals, not rounds; 12.3456
                // becomes 12.345.
                Text5.Text = Text5.Text + "MAX поперечная сила на опоре Qmax, кг - " + Conversion.Str(Conversion.Int(qx * 1000) / 1000.0) + "\r\n";
                // The report copy is written only when kot is 1, Combo1[1] is hidden and the
                // program was started with an empty command line.
                if (kot == 1 & Combo1[1].Visible == false & Operators.CompareString(Interaction.Command(), "", false) == 0)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "\r\n" + "MAX поперечная сила на опоре Qmax, кг - " + Conversion.Str(Conversion.Int(qx * 1000) / 1000.0) + "\r\n";
                }

                // Runs with a command line that does not start with "wall".
                if (Operators.CompareString(Strings.Left(Interaction.Command(), 4), "wall", false) != 0)
                {
                    Text5.Text = Text5.Text + "МАХ поперечная сила на расстоянии\r\n не менее h0 от опоры, кг - " + Conversion.Str(Conversion.Int(qxop * 1000) / 1000.0) + "\r\n";
                }

                if (kot == 1 & Combo1[1].Visible == false & Operators.CompareString(Interaction.Command(), "", false) == 0)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "МАХ поперечная сила на расстоянии не менее h0 от опоры, кг - " + Conversion.Str(Conversion.Int(qxop * 1000) / 1000.0) + "\r\n";
                }
            }

            // Taken as absolute only after the printout, so the report above shows the signed
            // value.
            qxop = Math.Abs(qxop);
            if (kot == 1)
            {
                My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "\r\n";
            }

            // Prints a single load when ktr is 0 and krs is not 4, or when ktr is 1 and Op6[1] is
            // checked; the krs = 4 two-load case is printed by the next block.
            if (ktr == 0 & krs != 4 | ktr == 1 & Op6[1].Checked)
            {
                Text5.Text = Text5.Text + "Нагрузка, кг/м: " + Conversion.Str(Conversion.Int(q * 1000) / 1000.0) + "\r\n";
            }

            // With krs = 4 the load varies from q to q55, so q is replaced by a mean over the part
            // of the span nearest the support. The length of that part is the smaller of L/2 and
            // Cmax = 3*h0.
            if (ktr == 0 & krs == 4)
            {
                Text5.Text = Text5.Text + "Нагрузка (q1/q2), кг/м: " + Conversion.Str(Conversion.Int(q * 1000) / 1000.0) + "/" + Conversion.Str(Conversion.Int(q55 * 1000) / 1000.0) + "\r\n";
                double Cmax = 3 * qh0;
                // Cmax is labelled in cm and divided by 100 here to be compared with ql/2. With
                // qh0 = 20, Cmax/100 = 0.6, so any ql of 1.2 or less takes the L/2 average.
                if (ql / 2 <= Cmax / 100)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Вычисляем среднюю интенсивность нагрузки на участке L/2 от опоры\r\n";
                    }

                    // q11 keeps the support value of q before it is overwritten; it is rescaled
                    // below together with q and q55.
                    q11 = q;
                    // Mean of q and the midpoint value (q+q55)/2: with q = 1000 and q55 = 2000,
                    // ((1000+2000)*0.5+1000)*0.5 = 1250.
                    q = ((q + q55) * 0.5 + q) * 0.5;
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "q=((q1+q2)*0.5+q1)*0.5=" + Strings.Format(q, "0.0") + "кг/м" + "\r\n";
                    }

                    Text5.Text = Text5.Text + "Пересчет средней q=" + Strings.Format(q, "0.0") + "кг/м\r\n";
                }
                else
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Значение Cmax=3*h0=" + Strings.Format(Cmax, "0.0") + "см" + "\r\n";
                    }

                    q11 = q;
                    // Linear interpolation of the load at distance Cmax/100 from the support over
                    // span ql. With Cmax = 60, ql = 6, q = 1000 and q55 = 2000: 0.6*1000/6 + 1000
                    // = 1100.
                    double Lqmax = Cmax / 100 * (q55 - q) / ql + q;
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Вычисляем значение q2' c привязкой Сmax от опоры\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "q2'=Cmax*(q1-q2)/L+q=" + Strings.Format(Lqmax, "0.0") + "кг/м" + "\r\n";
                    }

                    Text5.Text = Text5.Text + "q c привязкой Сmax от опоры " + Strings.Format(Lqmax, "0.0") + "кг/м\r\n";
                    // Average over the Cmax strip: (1000 + 1100)/2 = 1050 in the example above.
                    q = (q11 + Lqmax) / 2;
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Вычисляем среднее значение q на участке Сmax\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "q=(q1+q2')/2=" + Strings.Format(q, "0.0") + "кг/м" + "\r\n";
                    }

                    Text5.Text = Text5.Text + "Среднее значение q=(q1+q2')/2=" + Strings.Format(q, "0.0") + "кг/м\r\n";
                }
            }

            // Divides the loads by 100; the slab check later multiplies its limit by 100 to print
            // it in kg/m, so from here on q is per cm. All three are rescaled whether or not the
            // krs = 4 block ran.
            q = q / 100;
            q55 = q55 / 100;
            q11 = q11 / 100;
            if (kot == 1)
            {
                My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "\r\n";
                My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "[Расчет бетонного сечения согласно требований СП63.13330.2018 п.8.1.33]" + "\r\n\r\n";
            }

            // With ktr = 1 the maximum shear is read from Text1[16]; otherwise the qmax already
            // held in the field is used.
            if (ktr == 1)
            {
                qmax = Conversion.Val(Text1[16].Text);
            }

            if (kot == 1)
            {
                My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax < 2.5*Rbt*b*h0" + sfn2 + "=" + Strings.Format(2.5 * qrbt * qb * qh0 * qfn22, "0.0") + "кг\r\n";
            }

            // This first limit must pass before any other check; if qmax reaches
            // 2.5*qrbt*qb*qh0*qfn22*qfn2, the method stops at vilit3 without setting konstr.
            if (qmax < 2.5 * qrbt * qb * qh0 * qfn22 * qfn2)
            {
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
                }

                Text5.Text = Text5.Text + "Qmax < 2.5*Rbt*b*h0" + sfn2 + "=" + Strings.Format(2.5 * qrbt * qb * qh0 * qfn22, "0.0") + "кг\r\n";
                // Ratio against the 2.5 limit, so Qbm is never below this value on the passing
                // paths; e.g. qmax = 3000 against a limit of 6000 gives 0.5.
                Qbm = qmax / (2.5 * qrbt * qb * qh0 * qfn22 * qfn2);
            }
            else
            {
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется\r\n";
                }

                Text5.Text = Text5.Text + "Qmax >= 2.5*Rbt*b*h0" + sfn2 + "=" + Strings.Format(2.5 * qrbt * qb * qh0 * qfn22 * qfn2, "0.0") + "кг\r\n";
                Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Поперечное армирование по расчету!\r\n";
                }

                Qbm = qmax / (2.5 * qrbt * qb * qh0 * qfn22 * qfn2);
                // ColorTranslator.FromOle(255) is pure red, marking a failed check.
                Text8[3].BackColor = ColorTranslator.FromOle(255);
                Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                // Jumps to vilit3, which goes straight to vilit and skips konstr = 1.
                goto vilit3;
            }

            // For a beam (or ivn = 1) with a user-given C, C is read from the front of Text1[27];
            // Conversion.Val stops at the first non-numeric character, so "60/3500" gives 60.
            if (ktr == 1 & Op6[0].Checked & (Operators.CompareString(Command4.Text, "Балка", false) == 0 | ivn == 1))
            {
                qc = Conversion.Val(Text1[27].Text);
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Задаем значение С = " + Strings.Format(qc, "0.0") + "см\r\n";
                }

                if (Operators.CompareString(Strings.Left(Interaction.Command(), 4), "wall", false) != 0)
                {
                    Text5.Text = Text5.Text + "Заданное значение С=" + Strings.Format(qc, "0.0") + "см\r\n";
                }

                // C is capped at 3*h0; the 0.001 tolerance keeps a value typed as exactly 3*h0
                // from being trimmed by rounding. With qh0 = 20, any C above 60.001 becomes 60.
                if (qc > 3 * qh0 + 0.001)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Так как С>3*h0 принимаем С = 3*h0 = " + Strings.Format(3 * qh0, "0.0") + "см\r\n";
                    }

                    Text5.Text = Text5.Text + "Так как С>3*h0 принимаем С = 3*h0 = " + Strings.Format(3 * qh0, "0.0") + "см\r\n";
                    qc = 3 * qh0;
                    // The warning box is shown only when kpod is not 1; the cap itself is applied
                    // either way.
                    if (kpod != 1)
                    {
                        Interaction.MsgBox("Внимание значение С было уменьшено до 3*h0 - проверьте правильность заданного значения Q1", MsgBoxStyle.Information, "Расчет бетонного сечения без поперечки");
                    }
                }
            }

            // Same as the beam case above, but for a slab with irejrpl = 0 the cap is 2.4*h0, e.g.
            // 48 when qh0 = 20.
            if (ktr == 1 & Op6[0].Checked & Operators.CompareString(Command4.Text, "Плита", false) == 0 & irejrpl == 0)
            {
                qc = Conversion.Val(Text1[27].Text);
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Задаем значение С = " + Strings.Format(qc, "0.0") + "см\r\n";
                }

                Text5.Text = Text5.Text + "Заданное значение С=" + Strings.Format(qc, "0.0") + "см\r\n";
                if (qc > 2.4 * qh0 + 0.001)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Так как С>2.4*h0 принимаем С = 2.4*h0 = " + Strings.Format(2.4 * qh0, "0.0") + "см\r\n";
                    }

                    Text5.Text = Text5.Text + "Так как С>2.4*h0 принимаем С = 2.4*h0 = " + Strings.Format(2.4 * qh0, "0.0") + "см\r\n";
                    qc = 2.4 * qh0;
                    if (kpod != 1)
                    {
                        Interaction.MsgBox("Внимание значение С было уменьшено до 2.4*h0 - проверьте правильность заданного значения Q", MsgBoxStyle.Information, "Расчет бетонного сечения без поперечки");
                    }
                }
            }

            double qrsn = default;
            // User-given C and Q path. Text1[27] holds C and Q separated by "/"; every path that
            // does not take this branch falls to the slab or beam checks.
            if (ktr == 1 & Op6[0].Checked)
            {
                string qvp;
                qvp = Text1[27].Text;
                // Removes characters one by one up to and including the first "/", then forces the
                // loop to end. "60/3500" leaves "3500". Without a "/" every character is removed
                // and the empty result gives 0.
                short qkvp = (short)Strings.Len(qvp);
                var loopTo = qkvp;
                for (int qvpi = 1; qvpi <= loopTo; qvpi++)
                {
                    if (Operators.CompareString(Strings.Left(qvp, 1), "/", false) != 0)
                    {
                        qvp = Strings.Right(qvp, Strings.Len(qvp) - 1);
                    }
                    else
                    {
                        qvp = Strings.Right(qvp, Strings.Len(qvp) - 1);
                        qvpi = qkvp;
                    }
                }

                qras = Conversion.Val(qvp);
                // A zero Q (also the result when no "/" is present) shows an error and jumps to
                // vilit, leaving Qbm unshown and konstr unchanged.
                if (qras == 0)
                {
                    Interaction.MsgBox("Задано нулевое значение расчетной поперечной силы!", MsgBoxStyle.Critical, "Ошибка в исходных данных");
                    goto vilit;
                }

                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q=" + Strings.Format(qras, "0.0") + "кг\r\n";
                }

                Text5.Text = Text5.Text + "Расчетное значение силы Q = " + Strings.Format(qras, "0.0") + "кг\r\n";
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем по формуле 8.57 условие Q <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C=" + Strings.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 * qfn2 / qc, "0.0") + "кг\r\n";
                }

                // Checks Q against 1.5*Rbt*b*h0²/C with the factors. With qrbt = 10, qb = 20, qh0
                // = 20, factors 1 and qc = 60: 1.5*10*20*400/60 = 2000, so Q = 1500 passes.
                if (qras <= 1.5 * qrbt * qb * qh0 * qh0 * qfn22 * qfn2 / qc)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется\r\n";
                    }

                    // When the command line starts with "svaya", the passing check clears
                    // qsfactqsw1 or qsfactqsw2, chosen by Module1.kcom being 1 or 2; other kcom
                    // values clear neither.
                    if (Operators.CompareString(Strings.Left(Interaction.Command(), 5), "svaya", false) == 0)
                    {
                        if (Module1.kcom == 1)
                        {
                            qsfactqsw1 = 0;
                        }

                        if (Module1.kcom == 2)
                        {
                            qsfactqsw2 = 0;
                        }
                    }

                    if (Operators.CompareString(Strings.Left(Interaction.Command(), 4), "wall", false) != 0)
                    {
                        Text5.Text = Text5.Text + "Q <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C = " + Strings.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг\r\n";
                    }

                    // With a "wall" command line only this line is printed, with its own label for
                    // the same value, and the "not required" line below is skipped.
                    if (Operators.CompareString(Strings.Left(Interaction.Command(), 4), "wall", false) == 0)
                    {
                        Text5.Text = Text5.Text + "Q <= 0.5*Rbt*b*h0" + sfn2 + " = " + Strings.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг\r\n";
                    }

                    if (Operators.CompareString(Strings.Left(Interaction.Command(), 4), "wall", false) != 0)
                    {
                        Text5.Text = Text5.Text + "Поперечное армирование  по расчету не требуется\r\n";
                    }

                    // Utilisation for this check; the larger of it and the 2.5 ratio is kept, e.g.
                    // 1500/2000 = 0.75.
                    qrsn = qras / (1.5 * qrbt * qb * qh0 * qh0 * qfn22 * qfn2 / qc);
                    if (qrsn > Qbm)
                    {
                        Qbm = qrsn;
                    }

                    // Passing ratios up to 0.9 are shown green (FromOle 65280) and those above 0.9
                    // yellow (65535); failures are red.
                    if (Qbm <= 0.9)
                    {
                        Text8[3].BackColor = ColorTranslator.FromOle(65280);
                    }

                    if (Qbm > 0.9)
                    {
                        Text8[3].BackColor = ColorTranslator.FromOle(65535);
                    }

                    Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                    // Passing paths jump to vilit2 so that konstr = 1 is set.
                    goto vilit2;
                }
                else
                {
                    // On failure Qbm is this ratio alone, above 1, and is not compared with the
                    // earlier ratio; control then falls through to vilit3.
                    Qbm = qras / (1.5 * qrbt * qb * qh0 * qh0 * qfn22 * qfn2 / qc);
                    Text8[3].BackColor = ColorTranslator.FromOle(255);
                    Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                    Text5.Text = Text5.Text + "Q > 1.5*Rbt*b*h0*h0" + sfn2 + "/C = " + Strings.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 * qfn2 / qc, "0.0") + "кг\r\n";
                    Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!\r\n";
                    }
                }
            }
            else if (Operators.CompareString(Command4.Text, "Плита", false) == 0)
            {
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие q <= Rbt*b/6/0.64 = " + Strings.Format(qrbt * qb / 6 / 0.64 * 100, "0.0") + "кг/м\r\n";
                }

                // q is per cm here; the printed limit above is multiplied by 100 to show kg/m.
                if (q <= qrbt * qb / 6 / 0.64)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
                    }

                    // Text1[2] is the span in metres, and *100 gives cm. C is 2.4*h0 when the span
                    // is at least that long, when Combo1[1] is shown, or when kfw is 9960.
                    // Otherwise C is half the span.
                    if (Conversion.Val(Text1[2].Text) * 100 >= 2.4 * qh0 | Combo1[1].Visible | kfw == 9960)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Принимаем С = 2.4*h0 = " + Strings.Format(2.4 * qh0 * 10, "0") + "мм\r\n";
                        }

                        qqq = 2.4 * qh0;
                    }

                    // Runs after the previous test. When the span is shorter than 2.4*h0 and
                    // Combo1[1] is hidden, it overrides the value set there even if kfw is 9960.
                    // Between the two tests qqq is always set.
                    if (Conversion.Val(Text1[2].Text) * 100 < 2.4 * qh0 & Combo1[1].Visible == false)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Принимаем С = L/2 = " + Strings.Format(Conversion.Val(Text1[2].Text) * 1000, "0") + "мм\r\n";
                        }

                        // C is half the span in cm; a span of 0.4 gives C = 20.
                        qqq = Conversion.Val(Text1[2].Text) * 100 / 2;
                    }

                    // qsosr, the concentrated loads within C, is added to the capacity and read as
                    // already set.
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Сумма сосредоточенных сил возле опоры на участке (С) Рс = " + Strings.Format(qsosr, "0") + "кг\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                    }

                    // Capacity is 1.5*Rbt*b*h0²/C + C*q + Pc. With qrbt = 10, qb = 100, qh0 = 15,
                    // factors 1, C = 36, q = 5 and qsosr = 0: 9375 + 180 = 9555.
                    if (qmax <= 1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется\r\n";
                        }

                        Text5.Text = Text5.Text + "Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется\r\n";
                        // Same utilisation and colour handling as the user-given path, using this
                        // capacity as divisor.
                        qrsn = qmax / (1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr);
                        if (qrsn > Qbm)
                        {
                            Qbm = qrsn;
                        }

                        if (Qbm <= 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65280);
                        }

                        if (Qbm > 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65535);
                        }

                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        goto vilit2;
                    }
                    else
                    {
                        // Failure ratio against the same capacity; falls through to vilit3 without
                        // setting konstr.
                        Qbm = qmax / (1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr);
                        Text8[3].BackColor = ColorTranslator.FromOle(255);
                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        Text5.Text = Text5.Text + " Qmax > 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!\r\n";
                        }
                    }
                }
                else
                {
                    // For a load heavier than the limit, capacity becomes sqrt(6*Rbt*b*h0²*q) with
                    // the factors, which does not depend on C.
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг\r\n";
                    }

                    // With qrbt = 10, qb = 20, qh0 = 20 and q = 50: sqrt(6*10*20*400*50) =
                    // sqrt(24,000,000) ≈ 4899.
                    if (qmax <= Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется\r\n";
                        }

                        Text5.Text = Text5.Text + "Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется\r\n";
                        // Dividing by each factor in turn equals dividing by their product,
                        // matching the capacity in the test above.
                        qrsn = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22 / qfn2;
                        if (qrsn > Qbm)
                        {
                            Qbm = qrsn;
                        }

                        if (Qbm <= 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65280);
                        }

                        if (Qbm > 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65535);
                        }

                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        goto vilit2;
                    }
                    else
                    {
                        Qbm = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22 / qfn2;
                        Text8[3].BackColor = ColorTranslator.FromOle(255);
                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        Text5.Text = Text5.Text + "Qmax > корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!\r\n";
                        }
                    }
                }
            }
            else if (Operators.CompareString(Command4.Text, "Балка", false) == 0 | ivn == 1)
            {
                if (kot == 1)
                {
                    My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие q <= Rbt*b/6 = " + Strings.Format(qrbt * qb / 6 * 100, "0.0") + "кг/м\r\n";
                }

                // With qrbt = 10 and qb = 20 the limit is 33.3 per cm, printed above as 3333.3
                // kg/m.
                if (q <= qrbt * qb / 6)
                {
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие выполняется\r\n";
                    }

                    // Span in metres times 100 is compared with 3*h0 in cm. kfw = 9960 or a shown
                    // Combo1[1] forces C = 3*h0 whatever the span.
                    if (Conversion.Val(Text1[2].Text) * 100 >= 3 * qh0 | Combo1[1].Visible | kfw == 9960)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Принимаем С = 3*h0 = " + Strings.Format(3 * qh0 * 10, "0") + "мм\r\n";
                        }

                        qqq = 3 * qh0;
                    }

                    // Same order rule as in the slab path: a short span with Combo1[1] hidden
                    // replaces the 3*h0 value set just before.
                    if (Conversion.Val(Text1[2].Text) * 100 < 3 * qh0 & Combo1[1].Visible == false)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Принимаем С = L/2 = " + Strings.Format(Conversion.Val(Text1[2].Text) / 2 * 1000, "0") + "мм\r\n";
                        }

                        qqq = Conversion.Val(Text1[2].Text) * 100 / 2;
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Сумма сосредоточенных сил возле опоры на участке (С) Рс = " + Strings.Format(qsosr, "0") + "кг\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                    }

                    // Same formula as the slab path, but with C from the beam rule.
                    if (qmax <= 1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется\r\n";
                        }

                        Text5.Text = Text5.Text + "Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется\r\n";
                        qrsn = qmax / (1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr);
                        if (qrsn > Qbm)
                        {
                            Qbm = qrsn;
                        }

                        if (Qbm <= 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65280);
                        }

                        if (Qbm > 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65535);
                        }

                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        goto vilit2;
                    }
                    else
                    {
                        Qbm = qmax / (1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr);
                        Text8[3].BackColor = ColorTranslator.FromOle(255);
                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        Text5.Text = Text5.Text + "Qmax > 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q+Pc = " + Strings.Format(1.5 * qrbt * qb * qfn22 * qfn2 * Math.Pow(qh0, 2) / qqq + qqq * q + qsosr, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!\r\n";
                        }
                    }
                }
                else
                {
                    // Heavier-load beam case, using the same square-root capacity as the slab
                    // path.
                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Условие не выполняется\r\n";
                    }

                    if (kot == 1)
                    {
                        My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверяем условие Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг\r\n";
                    }

                    if (qmax <= Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2)
                    {
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется\r\n";
                        }

                        Text5.Text = Text5.Text + "Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется\r\n";
                        // Passing ratio against the square-root capacity; keeps the larger of this
                        // and the 2.5 ratio.
                        qrsn = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22 / qfn2;
                        if (qrsn > Qbm)
                        {
                            Qbm = qrsn;
                        }

                        if (Qbm <= 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65280);
                        }

                        if (Qbm > 0.9)
                        {
                            Text8[3].BackColor = ColorTranslator.FromOle(65535);
                        }

                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        goto vilit2;
                    }
                    else
                    {
                        // Failure ratio; falls through to vilit3.
                        Qbm = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22 / qfn2;
                        Text8[3].BackColor = ColorTranslator.FromOle(255);
                        Text8[3].Text = "Qb:" + Strings.Format(Qbm, "0.00");
                        Text5.Text = Text5.Text + "Qmax > корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + Strings.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 * qfn2, "0.0") + "кг\r\n";
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!\r\n";
                        if (kot == 1)
                        {
                            My.MyProject.Forms.Form3.R1.Text = My.MyProject.Forms.Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!\r\n";
                        }
                    }
                }
            }

            // Reached by the failing 2.5 check and by every failing branch check, or when no
            // branch applies. It jumps to vilit and skips konstr.
            vilit3:
            ;
            goto vilit;
            // Only passing checks jump here.
            vilit2:
            ;
            // konstr = 1 marks that the concrete section alone carries the shear.
            konstr = 1;
            // Common exit; the zero-Q error also lands here directly.
            vilit:
            ;
        }

    }
}
