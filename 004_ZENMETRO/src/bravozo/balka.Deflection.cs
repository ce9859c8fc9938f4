/*
 * Computes a reinforced concrete beam's deflection from section, reinforcement and moment data
 * held in form controls and fields, and appends a report to sprogib when kot is 1. The working
 * moment is compared with a cracking moment to choose a cracked-section curvature (Eb,red with a
 * computed inertia) or an uncracked one (Eb1 with qfm5). Support curvatures are included when
 * support moments exist. A load-weighted coefficient S and the span turn the curvatures into
 * millimetres, and a rotation term is added for cantilever layouts. The result is shown in Text25,
 * coloured against a selected limit, with progress lines in Text5.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace bravozo
{
    internal partial class balka : System.Windows.Forms.Form
    {
        /// <summary>
        /// Takes no arguments and returns nothing; its results are the text in sprogib, lines
        /// appended to Text5, and the value and colour of Text25. Every sprogib line is guarded by
        /// kot == 1, so with kot at 0 the same numbers are still computed and Text25 and some Text5
        /// lines are still written, but the report stays empty. Values such as qfm1, qfm2, qfm3,
        /// qfm5, qfm33, the reinforcement areas and the support moments are only read here, so they
        /// must hold current values before the call.
        /// </summary>
        private void progib()
        {
            short row;
            short loadRow;
            short commaPos;
            short consoleIndex;
            // Either 1 or -1. It multiplies the final deflection, and at the end it decides,
            // together with that deflection, whether a negative result is cleared.
            short sign;
            // 1 when the support section is being checked and 0 for midspan. It is one input to
            // the rectangular-versus-flanged test below.
            short supportSection;
            float flangeWidth;
            float flangeHeight;
            // These start at zero, so a missing compressed or tensile bar gives a zero mu term.
            // The support blocks reuse whatever value is left here, but each ratio is only
            // multiplied by the area that gated its assignment, so a stale ratio meets a zero
            // area.
            double alphaS1 = default;
            double alphaS2 = default;
            double eb1;
            double epsB1Red = default;
            double ebRed;
            double rotation;
            double mf;
            double rowMoment;
            double rowS;
            double sumAbsMoment;
            // Summed only in the ktipras == 0 paths. For ktipras 1 and 2 it stays zero, and the
            // sign test in the support-moment branch then keeps sign at 1.
            double sumMoment = default;
            double sumWeighted;
            double stiffness;
            double span = default;
            double consoleSpan;
            double leftPart = default;
            double leftAll = default;
            double rightPart = default;
            double rightAll = default;
            double muAs1;
            double muAs2;
            double load;
            double loadType;
            double loadPos;
            double loadLength;
            double deflection;
            double deflectionLimit = default;
            double extraDeflection;
            double h0;
            double curvature;
            double curvatureLeft;
            double curvatureRight;
            double supportMoment;
            double sCoef;
            double psiS;
            double xHeight;
            double zCoef;
            string prevValue;
            // These are only labels inside report formulas. They are assigned only in the cracked
            // midspan branch, and the support branches print whatever value is left from there.
            string flangeWidthName = default;
            string flangeHeightName = default;
            // Holds the report from the previous call, so that the end of the method can restore
            // it when the previously shown deflection is larger.
            string savedReport = default;
            // With imntop at 1 and Text25 showing a value rather than the "---" placeholder, the
            // old report is set aside before sprogib is cleared. The final block compares the new
            // deflection against the number shown and may put this report back.
            if (imntop == 1 & (Operators.CompareString(Text25.Text, "---", false) != 0))
            {
                savedReport = sprogib;
            }
            // The report is rebuilt on each call, and every later step appends to it, so the order
            // of the steps below is the order of the printed calculation.
            sprogib = "";
            // For ktipras 1, a value in Fm4.Text3[6] that is larger than the one in Fm4.Text3[8]
            // ends the method with sprogib already empty, and Text25 and Text5 keep their earlier
            // content. Conversion.Val reads the leading number of a text, so an empty box counts
            // as 0.
            if (ktipras == 1 & (Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text) > Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text)))
            {
                return;
            }
            if (kot == 1)
            {
                sprogib += "\r\n***Выполняем расчет по прогибу  ***\r\n\r\n";
            }
            if (kot == 1)
            {
                sprogib += "\r\n[Расчет железобетонного элемента по прогибу согласно требований СП63.13330.2018 п.8.2.19...8.2.31]\r\n\r\n";
            }
            // Module1.ktra is used in this method only in kot-guarded captions. It switches the
            // formula references printed in the report and leaves every computed value unchanged.
            if (Module1.ktra == 1 & kot == 1)
            {
                sprogib += "Согласно требований СП 295.1325800.2017 расчет выполняем без учета сжатой арматуры\r\n";
            }
            // Runs before any section or moment value is read, so whatever it updates is seen by
            // all the calculations below.
            ch3jk();
            // erfref decides which moment drives the whole method. When it is checked, mf is the
            // total qfm1. Otherwise mf is qfm1 - qfm2. Both are divided by the factor in kprklkf1,
            // so qfm1 = 500000, qfm2 = 100000 and kprklkf1 = 1.15 give 347826 for the unchecked
            // case. A zero or empty kprklkf1 makes the double division infinite. erfref also
            // decides Eb1, the support moments, the source of the S table and which console loads
            // count.
            if (erfref.Checked)
            {
                if (kot == 1)
                {
                    sprogib += "Значение МАХ допустимого прогиба ограничено технологическими или конструктивными требованиями\r\n";
                }
                mf = qfm1 / Conversion.Val(kprklkf1.Text);
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента от всех нормативных нагрузок Мf = M = " + Strings.Format(mf, "0.0##") + "кг*см\r\n";
                }
            }
            else
            {
                if (kot == 1)
                {
                    sprogib += "Значение МАХ допустимого прогиба ограничено эстетико-психологическими требованиями\r\n";
                }
                mf = (qfm1 - qfm2) / Conversion.Val(kprklkf1.Text);
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента от нормативных нагрузок длительного действия Мf = Ml = " + Strings.Format(mf, "0.0##") + "кг*см\r\n";
                }
            }
            // The compound test selects the support section rather than midspan. It holds when
            // ktipras is 0, Combo1[1] is hidden, and either Toolbar3 buttons 2 and 6 are both
            // pressed or Option7[6] or Option7[12] is checked. The same expression is repeated
            // wherever captions or the flange geometry depend on that choice.
            if (ktipras == 0 & !Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
            {
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента трещинообразования на опоре Мcrc = " + Strings.Format(qfm3, "0.0##") + "кг*см\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "(смотри расчет на трещинообразование) \r\n";
                }
            }
            else
            {
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента трещинообразования в середине пролета Мcrc = " + Strings.Format(qfm3, "0.0##") + "кг*см\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "(смотри расчет на трещинообразование) \r\n";
                }
            }
            // mf at or above qfm3 is treated as cracked, so equality counts as cracked. The else
            // branch takes the uncracked inertia qfm5 instead of computing one.
            if (mf >= qfm3)
            {
                if (kot == 1)
                {
                    sprogib += "Кривизну определяем с учетом трещин (Mcrc < Мf)\r\n";
                }
                // Formula 8.138 as printed. With qfm3 = 200000 and mf = 400000 the result is 1 -
                // 0.8*0.5 = 0.6. Because this branch requires mf >= qfm3, positive moments give a
                // ratio of at most 1 here.
                psiS = 1.0 - 0.8 * qfm3 / mf;
                if (kot == 1)
                {
                    sprogib = sprogib + "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + Strings.Format(psiS, "0.0##") + "\r\n";
                }
                // The lower bound of 0.2 is applied after the value has been printed, so the
                // report shows both the raw value and the clamped one.
                if (psiS < 0.2)
                {
                    if (kot == 1)
                    {
                        sprogib += "Так как значение Ws<0.2 принимаем Ws = 0.2\r\n";
                    }
                    psiS = 0.2;
                }
                // With no long-term moment (qfm2 <= 0) or with fdwef checked, the strain comes
                // from the fot75, fot50 and fot40 options: 0.0024, 0.0028 or 0.0034. Otherwise the
                // fixed value 0.0015 is used. If several fot options are checked, the last one
                // tested wins.
                if (qfm2 <= 0.0 | fdwef.Checked)
                {
                    if (fot75.Checked)
                    {
                        epsB1Red = 0.0024;
                    }
                    if (fot50.Checked)
                    {
                        epsB1Red = 0.0028;
                    }
                    if (fot40.Checked)
                    {
                        epsB1Red = 0.0034;
                    }
                }
                else
                {
                    epsB1Red = 0.0015;
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Коэффициент Eb1,red = " + Strings.Format(epsB1Red, "0.0000") + " (п.6.1.21 СП63.13330.2018)\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "Приведенный модуль деформации бетона Eb,red: \r\n";
                }
                // Eb,red is Text22 divided by the chosen strain. For example, 150 and 0.0015 give
                // 100000, in the кг/см2 units the report prints.
                ebRed = Conversion.Val(Text22.Text) / epsB1Red;
                if (kot == 1)
                {
                    sprogib = sprogib + "Eb,red = Rb,ser/Eb1,red = " + Strings.Format(ebRed, "0.0") + "кг/см2\r\n";
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Площадь растянутой арматуры Аs = " + Strings.Format(qasprnf, "0.0##") + "см2\r\n";
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Площадь сжатой арматуры Аs' = " + Strings.Format(qasprvf, "0.0##") + "см2\r\n";
                }
                // Reduction ratios are computed only for steel that is present. For example,
                // Module1.les = 2000000, Eb,red = 100000 and psiS = 0.6 give alphaS1 = 20 and
                // alphaS2 = 33.33. Dividing by psiS raises the weight of the tensile steel as psiS
                // falls.
                if (qasprvf > 0.0)
                {
                    if (kot == 1)
                    {
                        sprogib += "Коэффициент привидения сжатой арматуры к бетону As1: \r\n";
                    }
                    alphaS1 = Module1.les / ebRed;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "As1 = Es/Eb,red = " + Strings.Format(alphaS1, "0.0##") + "\r\n";
                    }
                }
                if (qasprnf > 0.0)
                {
                    if (kot == 1)
                    {
                        sprogib += "Коэффициент привидения растянутой арматуры к бетону As2: \r\n";
                    }
                    alphaS2 = Module1.les / ebRed / psiS;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "As2 = Es/(Eb,red*Ws) = " + Strings.Format(alphaS2, "0.0##") + "\r\n";
                    }
                }
                // Effective depth h0: Text1[0] is multiplied by 100 and the value in Text1[20] is
                // subtracted. For example, 0.5 and 4 give 46 cm. The width Text1[1] is scaled by
                // 100 the same way wherever it plays the role of b.
                h0 = Conversion.Val(Text1[0].Text) * 100.0 - Conversion.Val(Text1[20].Text);
                // muAs2 = As*alphaS2/(b*h0). With As = 10, alphaS2 = 33.33, h0 = 46 and Text1[1] =
                // 0.3 (b = 30 cm), the result is 333.3/46/0.3/100 ≈ 0.2415. A zero width or h0
                // gives infinity or NaN, which then carries through X, Ired and the curvature.
                muAs2 = qasprnf * alphaS2 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение Ms*As2 = As*As2/(b*h0) = " + Strings.Format(muAs2, "0.0#######") + "\r\n";
                }
                // Uses the compressed area qasprvf. When that area is zero, the term is zero
                // whatever alphaS1 holds.
                muAs1 = qasprvf * alphaS1 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение Ms'*As1 = As'*As1/(b*h0) = " + Strings.Format(muAs1, "0.0#######") + "\r\n";
                }
                // Support sections take the flange as b1/h1 from jb_pr and jh1_pr. Midspan
                // sections take bf/(h-hr) from jb_pr_ and jhf_pr. The two name strings only label
                // the printed formulas.
                if (ktipras == 0 & !Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
                {
                    supportSection = 1;
                    flangeWidthName = "b1";
                    flangeHeightName = "h1";
                    flangeWidth = jb_pr;
                    flangeHeight = jh1_pr;
                }
                else
                {
                    supportSection = 0;
                    flangeWidthName = "bf";
                    flangeHeightName = "(h-hr)";
                    flangeWidth = jb_pr_;
                    flangeHeight = jhf_pr;
                }
                // Decides whether the section is handled as rectangular (flange ignored) or as
                // flanged. Toolbar4 button 1 always means rectangular. Button 4 means rectangular
                // at the support, and at midspan only when b_obmendvut is false. Button 3 means
                // rectangular only at midspan with b_obmendvut true. The same expression is
                // repeated for the captions and for Ired so that all three agree.
                if (_Toolbar4_Button1.Checked | (_Toolbar4_Button4.Checked & supportSection == 0 & !b_obmendvut) | (_Toolbar4_Button4.Checked & supportSection == 1) | (_Toolbar4_Button3.Checked & supportSection == 0 & b_obmendvut))
                {
                    zCoef = muAs1 + muAs2;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                    }
                }
                else
                {
                    // The flanged z adds the overhang area (flangeWidth - b)*flangeHeight relative
                    // to b*h0. For example, a flange of 60, b = 30 cm, a flange height of 8 and h0
                    // = 46 add 30*8/30/46 ≈ 0.174 to the steel terms.
                    zCoef = muAs1 + muAs2 + (flangeWidth - Conversion.Val(Text1[1].Text) * 100.0) * flangeHeight / Conversion.Val(Text1[1].Text) / 100.0 / h0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2+(" + flangeWidthName + "-b)*" + flangeHeightName + "/b/h0 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                    }
                }
                if (_Toolbar4_Button1.Checked | (_Toolbar4_Button4.Checked & supportSection == 0 & !b_obmendvut) | (_Toolbar4_Button4.Checked & supportSection == 1) | (_Toolbar4_Button3.Checked & supportSection == 0 & b_obmendvut))
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем по формуле (8.151) высоту сжатой зоны X: \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем по формуле (6.77) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                    }
                }
                else
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем по формуле (8.152) высоту сжатой зоны X: \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем по формуле (6.78) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                    }
                }
                // Compressed-zone height from the quadratic root, with a' read from Text1[25]. For
                // example, z = 0.05, mu2 = 0.05, mu1 = 0 and h0 = 46 give 46*(sqrt(0.0025 + 0.1) -
                // 0.05) ≈ 12.43 cm.
                xHeight = h0 * (Math.Sqrt(zCoef * zCoef + 2.0 * (muAs2 + muAs1 * Conversion.Val(Text1[25].Text) / h0)) - zCoef);
                if (kot == 1)
                {
                    sprogib = sprogib + "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + Strings.Format(xHeight, "0.0000") + "см\r\n";
                }
                if (kot == 1 & Module1.ktra == 0)
                {
                    sprogib += "Момент инерции приведенного сечения (формула 8.148): \r\n";
                }
                if (kot == 1 & Module1.ktra == 1)
                {
                    sprogib += "Момент инерции приведенного сечения (формула 6.75 СП 295.1325800.2017): \r\n";
                }
                // Ired is built from the compressed concrete plus the steel terms
                // alphaS2*As*(h0-X)² and alphaS1*As'*(X-a')². For example, b = 30, X = 12.43,
                // alphaS2*As = 333.3 and h0 = 46 give about 19206 + 375600 ≈ 394800 cm4 without
                // compressed steel.
                if (_Toolbar4_Button1.Checked | (_Toolbar4_Button4.Checked & supportSection == 0 & !b_obmendvut) | (_Toolbar4_Button4.Checked & supportSection == 1) | (_Toolbar4_Button3.Checked & supportSection == 0 & b_obmendvut))
                {
                    qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnf * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvf * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                }
                else if (xHeight <= flangeHeight)
                {
                    // X lies within the flange, so the whole compressed zone is one rectangle of
                    // flange width, and flangeWidth takes the place of b in the cubic term.
                    qired = flangeWidth * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnf * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvf * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                }
                else
                {
                    // X extends below the flange: the web gives b*X³/3, and the overhang strip
                    // (flangeWidth - b)*flangeHeight is added only through its distance term (X -
                    // flangeHeight/2)².
                    qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + flangeHeight * (flangeWidth - Conversion.Val(Text1[1].Text) * 100.0) * Math.Pow(xHeight - flangeHeight / 2f, 2.0) + alphaS2 * qasprnf * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvf * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                    }
                }
                if (ktipras == 0 & !Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                }
                else
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну в пролете по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну в пролете по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                }

                // Curvature in 1/cm, computed as mf/(Eb,red*Ired). For example,
                // 400000/100000/400000 = 1e-5. This value is the span (or support) curvature that
                // every deflection formula below uses.
                curvature = mf / ebRed / qired;
                if (kot == 1)
                {
                    sprogib = sprogib + "1/r = Mf/Eb,red/Ired =" + Strings.Format(curvature, "0.0###############") + " (1/см)\r\n";
                }
                // Stiffness is computed only for the cantilever layouts (ikons nonzero and iop9
                // equal to 6 or 12), and it appears only in the report. The console rotation
                // further down divides by Text20 and st12 instead.
                if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                {
                    stiffness = ebRed * qired;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Жесткость сечения J = Eb,red*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                    }
                }
            }
            else
            {
                // Uncracked case: the inertia is taken as qfm5 from the cracking calculation, and
                // only the concrete modulus depends on erfref.
                if (kot == 1)
                {
                    sprogib += "Кривизну определяем без учета трещин (Mcrc >= Мf/К)\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):\r\n";
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Ired = " + Strings.Format(qfm5, "0.0##") + "см4\r\n";
                }
                // With erfref checked, the short-term modulus is 0.85*Eb from Text20, so 300000
                // gives 255000. Otherwise creep enters through hthy[0] as Eb/(1+phi), so 300000
                // and 2.3 give about 90909. m[17] only changes which caption introduces phi.
                if (erfref.Checked)
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.146):\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.72 СП 295.1325800.2017):\r\n";
                    }
                    eb1 = 0.85 * Conversion.Val(Text20.Text);
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Eb1 = 0.85*Eb = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                    }
                }
                else
                {
                    if (kot == 1 & !m[17].Checked)
                    {
                        sprogib += "Коэффициент ползучести бетона (таблица 6.12):\r\n";
                    }
                    if (kot == 1 & m[17].Checked)
                    {
                        sprogib += "Коэффициент ползучести бетона:\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "фb,cr = " + Strings.Format(Conversion.Val(hthy[0].Text), "0.0#") + "\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.147):\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.73 СП 295.1325800.2017):\r\n";
                    }
                    eb1 = Conversion.Val(Text20.Text) / (1.0 + Conversion.Val(hthy[0].Text));
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Eb1 = Eb/(1+фb,cr) = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                    }
                }
                if (ktipras == 0 & !Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                }
                else
                {
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну в пролете по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну в пролете по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                }
                // Uncracked curvature, mf/(Eb1*qfm5). A zero qfm5, or a creep value of -1 in
                // hthy[0], makes this infinite.
                curvature = mf / eb1 / qfm5;
                if (kot == 1)
                {
                    sprogib = sprogib + "1/r = Mf/Eb1/Ired =" + Strings.Format(curvature, "0.0###############") + " (1/см)\r\n";
                }
                if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                {
                    stiffness = eb1 * qfm5;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Жесткость сечения J = Eb1*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                    }
                }
            }
            // Both support curvatures start at zero, so a support whose moment is zero adds
            // nothing to the final formula.
            curvatureLeft = 0.0;
            curvatureRight = 0.0;
            // For ktipras 0, the support moments come from the qmaxleft, qmaxleftall, qmaxright
            // and qmaxrightall fields. For ktipras 1 they come from Fm4's text3_15/text3_16 with
            // Text3[0]/Text3[1], and for ktipras 2 from text3_17/text3_18 with Text3[2]/Text3[3].
            if (ktipras == 0)
            {
                leftPart = qmaxleft;
                leftAll = qmaxleftall;
                rightPart = qmaxright;
                rightAll = qmaxrightall;
            }
            else
            {
                if (ktipras == 1)
                {
                    leftPart = Conversion.Val(My.MyProject.Forms.Fm4.text3_15.Text);
                    leftAll = Conversion.Val(My.MyProject.Forms.Fm4.Text3[0].Text);
                    rightPart = Conversion.Val(My.MyProject.Forms.Fm4.text3_16.Text);
                    rightAll = Conversion.Val(My.MyProject.Forms.Fm4.Text3[1].Text);
                }
                if (ktipras == 2)
                {
                    leftPart = Conversion.Val(My.MyProject.Forms.Fm4.text3_17.Text);
                    leftAll = Conversion.Val(My.MyProject.Forms.Fm4.Text3[2].Text);
                    rightPart = Conversion.Val(My.MyProject.Forms.Fm4.text3_18.Text);
                    rightAll = Conversion.Val(My.MyProject.Forms.Fm4.Text3[3].Text);
                }
                // When Fm4.Op1 is unchecked, all four values are multiplied by a length from Fm4
                // divided by 1000: Text3[6] for ktipras 2 and Text3[8] for ktipras 1. For example,
                // 12 with a length of 6000 becomes 72.
                if (!My.MyProject.Forms.Fm4.Op1.Checked & ktipras == 2)
                {
                    leftPart = leftPart * Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text) / 1000.0;
                    leftAll = leftAll * Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text) / 1000.0;
                    rightPart = rightPart * Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text) / 1000.0;
                    rightAll = rightAll * Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text) / 1000.0;
                }
                if (!My.MyProject.Forms.Fm4.Op1.Checked & ktipras == 1)
                {
                    leftPart = leftPart * Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text) / 1000.0;
                    leftAll = leftAll * Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text) / 1000.0;
                    rightPart = rightPart * Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text) / 1000.0;
                    rightAll = rightAll * Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text) / 1000.0;
                }
                // Dividing by 100000 here puts the Fm4 values on the same footing as the ktipras 0
                // fields, because the blocks below multiply all four by 100000 to print кг*см.
                leftPart /= 100000.0;
                leftAll /= 100000.0;
                rightPart /= 100000.0;
                rightAll /= 100000.0;
                // For ktipras 1 and 2, each part value becomes total minus part. The later
                // long-term moment |all| - |part| then recovers the original part. For example,
                // all = 3 and part = 1 give part = 2 and (3 - 2)*100000 = 100000.
                leftPart = leftAll - leftPart;
                rightPart = rightAll - rightPart;
            }
            // The left support is handled only when its total moment is nonzero. The block repeats
            // the span calculation with the support moment, the cracking moment qfm33 and the
            // areas qasprnff and qasprvff.
            if (leftAll != 0.0)
            {
                if (kot == 1)
                {
                    sprogib += "\r\n<<<Расчет кривизны на опоре слева>>>\r\n";
                }
                if (erfref.Checked)
                {
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение расчетного момента от всех нагрузок Мf1 = M = " + Strings.Format(Math.Abs(leftAll) * 100000.0, "0.0##") + "кг*см\r\n";
                    }
                    // Total support moment in кг*см, for example leftAll = 2.5 gives 250000. With
                    // erfref unchecked, the difference of magnitudes |all| - |part| is used
                    // instead.
                    mf = Math.Abs(leftAll) * 100000.0;
                }
                else
                {
                    mf = Math.Abs(leftAll) * 100000.0 - Math.Abs(leftPart) * 100000.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение расчетного момента от нагрузок длительного действия Мf1 = Ml = " + Strings.Format(mf, "0.0##") + "кг*см\r\n";
                    }
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента трещинообразования на опоре слева Мcrc = " + Strings.Format(qfm33, "0.0##") + "кг*см\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "(смотрите расчет на трещинообразование) \r\n";
                }
                // The section counts as uncracked unless mf divided by kprklkf1 reaches qfm33 and
                // qfm33 is nonzero, so a zero cracking moment always takes this branch. The
                // division applies only to this comparison; psiS and the curvatures below use mf
                // as it stands.
                if (!(mf / Conversion.Val(kprklkf1.Text) >= qfm33 & (qfm33 != 0.0)))
                {
                    if (kot == 1)
                    {
                        sprogib += "Кривизну на опоре определяем без учета трещин (Mcrc >= Мf1/К)\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Ired = " + Strings.Format(qfm5, "0.0##") + "см4\r\n";
                    }
                    if (erfref.Checked)
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.146):\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.72 СП 295.1325800.2017):\r\n";
                        }
                        // Same Eb1 choice as in the span block: 0.85*Text20 with erfref checked,
                        // otherwise Text20 divided by (1 + hthy[0]).
                        eb1 = 0.85 * Conversion.Val(Text20.Text);
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Eb1 = 0.85*Eb = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                        }
                    }
                    else
                    {
                        if (kot == 1 & !m[17].Checked)
                        {
                            sprogib += "Коэффициент ползучести бетона (таблица 6.12):\r\n";
                        }
                        if (kot == 1 & m[17].Checked)
                        {
                            sprogib += "Коэффициент ползучести бетона:\r\n";
                        }
                        if (kot == 1)
                        {
                            sprogib = sprogib + "фb,cr = " + Strings.Format(Conversion.Val(hthy[0].Text), "0.0#") + "\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.147):\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.73 СП 295.1325800.2017):\r\n";
                        }
                        eb1 = Conversion.Val(Text20.Text) / (1.0 + Conversion.Val(hthy[0].Text));
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Eb1 = Eb/(1+фb,cr) = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                        }
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре слева по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре слева по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                    // For example, mf = 150000, Eb1 = 90909 and qfm5 = 500000 give about 3.3e-6
                    // 1/cm. This left curvature enters the final formula with weight 0.5.
                    curvatureLeft = mf / eb1 / qfm5;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "1/rl = Mf1/Eb1/Ired =" + Strings.Format(curvatureLeft, "0.0###############") + " (1/см)\r\n";
                    }
                    if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                    {
                        stiffness = eb1 * qfm5;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Жесткость сечения J = Eb1*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                        }
                    }
                }
                else
                {
                    if (kot == 1)
                    {
                        sprogib += "По результатам расчета на трещинообразование в растянутой зоне имеются трещины.\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Кривизну на опоре слева определяем с учетом трещин (Mcrc < Мf1/К)\r\n";
                    }
                    // psiS compares qfm33 with the undivided support moment and is clamped to 0.2
                    // as in the span block.
                    psiS = 1.0 - 0.8 * qfm33 / mf;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + Strings.Format(psiS, "0.0##") + "\r\n";
                    }
                    if (psiS < 0.2)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Так как значение Ws<0.2 принимаем Ws = 0.2\r\n";
                        }
                        psiS = 0.2;
                    }
                    // The long-term test here reads qfm22 rather than qfm2. A positive qfm22 with
                    // fdwef unchecked gives 0.0015; otherwise the fot options choose as before.
                    if (qfm22 > 0.0 & !fdwef.Checked)
                    {
                        epsB1Red = 0.0015;
                    }
                    else
                    {
                        if (fot75.Checked)
                        {
                            epsB1Red = 0.0024;
                        }
                        if (fot50.Checked)
                        {
                            epsB1Red = 0.0028;
                        }
                        if (fot40.Checked)
                        {
                            epsB1Red = 0.0034;
                        }
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Коэффициент Eb1,red = " + Strings.Format(epsB1Red, "0.0000") + " (п.6.1.21 СП63.13330.2018)\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Приведенный модуль деформации бетона Eb,red: \r\n";
                    }
                    ebRed = Conversion.Val(Text22.Text) / epsB1Red;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Eb,red = Rb,ser/Eb1,red = " + Strings.Format(ebRed, "0.0") + "кг/см2\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Площадь растянутой арматуры Аs = " + Strings.Format(qasprnff, "0.0##") + "см2\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Площадь сжатой арматуры Аs' = " + Strings.Format(qasprvff, "0.0##") + "см2\r\n";
                    }
                    if (qasprvff > 0.0)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Коэффициент привидения сжатой арматуры к бетону As1: \r\n";
                        }
                        alphaS1 = Module1.les / ebRed;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "As1 = Es/Eb,red = " + Strings.Format(alphaS1, "0.0##") + "\r\n";
                        }
                    }
                    if (qasprnff > 0.0)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Коэффициент привидения растянутой арматуры к бетону As2: \r\n";
                        }
                        alphaS2 = Module1.les / ebRed / psiS;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "As2 = Es/(Eb,red*Ws) = " + Strings.Format(alphaS2, "0.0##") + "\r\n";
                        }
                    }
                    // h0 and the mu values are recomputed from the same Text1 boxes, but with the
                    // support areas qasprnff and qasprvff.
                    h0 = Conversion.Val(Text1[0].Text) * 100.0 - Conversion.Val(Text1[20].Text);
                    muAs2 = qasprnff * alphaS2 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение Ms*As2 = As*As2/(b*h0) = " + Strings.Format(muAs2, "0.0#######") + "\r\n";
                    }
                    muAs1 = qasprvff * alphaS1 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение Ms'*As1 = As'*As1/(b*h0) = " + Strings.Format(muAs1, "0.0#######") + "\r\n";
                    }
                    // At the supports the rectangular test is different: it holds for button 1,
                    // for button 3 with b_obmendvut false, or for button 4 with it true. The
                    // flange is always jb_pr/jh1_pr, with no choice between the support and span
                    // geometries.
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        zCoef = muAs1 + muAs2;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                        }
                    }
                    else
                    {
                        zCoef = muAs1 + muAs2 + (jb_pr - Conversion.Val(Text1[1].Text) * 100.0) * jh1_pr / Conversion.Val(Text1[1].Text) / 100.0 / h0;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2+(b1-b)*h1/b/h0 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                        }
                    }
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Вычисляем по формуле (8.151) высоту сжатой зоны X: \r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Вычисляем по формуле (6.77) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                        }
                    }
                    else
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Вычисляем по формуле (8.152) высоту сжатой зоны X: \r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Вычисляем по формуле (6.78) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                        }
                    }
                    // Same root as in the span block. X depends only on the support mu values and
                    // z, so a different flange choice here changes X through z alone.
                    xHeight = h0 * (Math.Sqrt(zCoef * zCoef + 2.0 * (muAs2 + muAs1 * Conversion.Val(Text1[25].Text) / h0)) - zCoef);
                    if (kot == 1)
                    {
                        sprogib = sprogib + "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + Strings.Format(xHeight, "0.0000") + "см\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Момент инерции приведенного сечения (формула 8.148): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Момент инерции приведенного сечения (формула 6.75 СП 295.1325800.2017): \r\n";
                    }
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    else if (xHeight <= jh1_pr)
                    {
                        // X is within the support flange height jh1_pr, so jb_pr replaces b. The
                        // caption prints flangeWidthName, which holds whatever the span block
                        // assigned.
                        qired = jb_pr * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    else
                    {
                        // X is below the support flange: the web cubic plus the jh1_pr*(jb_pr - b)
                        // strip at distance X - jh1_pr/2.
                        qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + jh1_pr * (jb_pr - Conversion.Val(Text1[1].Text) * 100.0) * Math.Pow(xHeight - jh1_pr / 2f, 2.0) + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре слева по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре слева по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                    // Cracked left curvature, mf/(Eb,red*Ired), used in the final formula together
                    // with the right one.
                    curvatureLeft = mf / ebRed / qired;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "1/rl = Mf1/Eb,red/Ired =" + Strings.Format(curvatureLeft, "0.0###############") + " (1/см)\r\n";
                    }
                    if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                    {
                        stiffness = ebRed * qired;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Жесткость сечения J = Eb,red*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                        }
                    }
                }
            }
            // The right support repeats the left-support logic with rightAll and rightPart. It
            // shares qfm33, qfm22 and the support areas, so the two sides differ only in their
            // moments.
            if (rightAll != 0.0)
            {
                if (kot == 1)
                {
                    sprogib += "\r\n<<<Расчет кривизны на опоре справа>>>\r\n";
                }
                if (erfref.Checked)
                {
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение расчетного момента от всех нагрузок Мf2 = M = " + Strings.Format(Math.Abs(rightAll) * 100000.0, "0.0##") + "кг*см\r\n";
                    }
                    mf = Math.Abs(rightAll) * 100000.0;
                }
                else
                {
                    // Long-term right moment. For example, rightAll = 2 and rightPart = 1.5 give
                    // 50000 кг*см.
                    mf = Math.Abs(rightAll) * 100000.0 - Math.Abs(rightPart) * 100000.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение расчетного момента от нагрузок длительного действия Мf2 = Ml = " + Strings.Format(mf, "0.0##") + "кг*см\r\n";
                    }
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Значение момента трещинообразования на опоре справа Мcrc = " + Strings.Format(qfm33, "0.0##") + "кг*см\r\n";
                }
                if (kot == 1)
                {
                    sprogib += "(смотри расчет на трещинообразование) \r\n";
                }
                // Same uncracked test as on the left: mf/kprklkf1 below qfm33, or qfm33 equal to
                // zero.
                if (!(mf / Conversion.Val(kprklkf1.Text) >= qfm33 & (qfm33 != 0.0)))
                {
                    if (kot == 1)
                    {
                        sprogib += "Кривизну на опоре определяем без учета трещин (Mcrc >= Мf2/К)\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Ired = " + Strings.Format(qfm5, "0.0##") + "см4\r\n";
                    }
                    if (erfref.Checked)
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.146):\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.72 СП 295.1325800.2017):\r\n";
                        }
                        eb1 = 0.85 * Conversion.Val(Text20.Text);
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Eb1 = 0.85*Eb = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                        }
                    }
                    else
                    {
                        if (kot == 1 & !m[17].Checked)
                        {
                            sprogib += "Коэффициент ползучести бетона (таблица 6.12):\r\n";
                        }
                        if (kot == 1 & m[17].Checked)
                        {
                            sprogib += "Коэффициент ползучести бетона:\r\n";
                        }
                        if (kot == 1)
                        {
                            sprogib = sprogib + "фb,cr = " + Strings.Format(Conversion.Val(hthy[0].Text), "0.0#") + "\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 8.147):\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Модуль деформации сжатого бетона Eb1 (формула 6.73 СП 295.1325800.2017):\r\n";
                        }
                        eb1 = Conversion.Val(Text20.Text) / (1.0 + Conversion.Val(hthy[0].Text));
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Eb1 = Eb/(1+фb,cr) = " + Strings.Format(eb1, "0.0##") + "кг/см2\r\n";
                        }
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре справа по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре справа по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                    // Uncracked right curvature from the same Eb1 and qfm5 as the left side, so
                    // equal moments give equal curvatures.
                    curvatureRight = mf / eb1 / qfm5;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "1/rr = Mf2/Eb1/Ired =" + Strings.Format(curvatureRight, "0.0###############") + " (1/см)\r\n";
                    }
                    if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                    {
                        stiffness = eb1 * qfm5;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Жесткость сечения J = Eb1*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                        }
                    }
                }
                else
                {
                    if (kot == 1)
                    {
                        sprogib += "По результатам расчета на трещинообразование в растянутой зоне имеются трещины.\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Кривизну на опоре справа определяем с учетом трещин (Mcrc < Мf2/К)\r\n";
                    }
                    // Same ratio and 0.2 clamp as on the left, evaluated with the right-hand
                    // moment.
                    psiS = 1.0 - 0.8 * qfm33 / mf;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + Strings.Format(psiS, "0.0##") + "\r\n";
                    }
                    if (psiS < 0.2)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Так как значение Ws<0.2 принимаем Ws = 0.2\r\n";
                        }
                        psiS = 0.2;
                    }
                    if (qfm22 > 0.0 & !fdwef.Checked)
                    {
                        epsB1Red = 0.0015;
                    }
                    else
                    {
                        if (fot75.Checked)
                        {
                            epsB1Red = 0.0024;
                        }
                        if (fot50.Checked)
                        {
                            epsB1Red = 0.0028;
                        }
                        if (fot40.Checked)
                        {
                            epsB1Red = 0.0034;
                        }
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Коэффициент Eb1,red = " + Strings.Format(epsB1Red, "0.0000") + " (п.6.1.21 СП63.13330.2018)\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Приведенный модуль деформации бетона Eb,red: \r\n";
                    }
                    ebRed = Conversion.Val(Text22.Text) / epsB1Red;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Eb,red = Rb,ser/Eb1,red = " + Strings.Format(ebRed, "0.0") + "кг/см2\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Площадь растянутой арматуры Аs = " + Strings.Format(qasprnff, "0.0##") + "см2\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Площадь сжатой арматуры Аs' = " + Strings.Format(qasprvff, "0.0##") + "см2\r\n";
                    }
                    if (qasprvff > 0.0)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Коэффициент привидения сжатой арматуры к бетону As1: \r\n";
                        }
                        alphaS1 = Module1.les / ebRed;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "As1 = Es/Eb,red = " + Strings.Format(alphaS1, "0.0##") + "\r\n";
                        }
                    }
                    if (qasprnff > 0.0)
                    {
                        if (kot == 1)
                        {
                            sprogib += "Коэффициент привидения растянутой арматуры к бетону As2: \r\n";
                        }
                        // Only the tensile ratio depends on psiS, so the two sides can end up with
                        // different ratios even though they share Eb,red.
                        alphaS2 = Module1.les / ebRed / psiS;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "As2 = Es/(Eb,red*Ws) = " + Strings.Format(alphaS2, "0.0##") + "\r\n";
                        }
                    }
                    h0 = Conversion.Val(Text1[0].Text) * 100.0 - Conversion.Val(Text1[20].Text);
                    muAs2 = qasprnff * alphaS2 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение Ms*As2 = As*As2/(b*h0) = " + Strings.Format(muAs2, "0.0#######") + "\r\n";
                    }
                    muAs1 = qasprvff * alphaS1 / h0 / Conversion.Val(Text1[1].Text) / 100.0;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Значение Ms'*As1 = As'*As1/(b*h0) = " + Strings.Format(muAs1, "0.0#######") + "\r\n";
                    }
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        zCoef = muAs1 + muAs2;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                        }
                    }
                    else
                    {
                        zCoef = muAs1 + muAs2 + (jb_pr - Conversion.Val(Text1[1].Text) * 100.0) * jh1_pr / Conversion.Val(Text1[1].Text) / 100.0 / h0;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Значение z = Ms'*As1+Ms*As2+(b1-b)*h1/b/h0 = " + Strings.Format(zCoef, "0.0######") + "\r\n";
                        }
                    }
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Вычисляем по формуле (8.151) высоту сжатой зоны X: \r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Вычисляем по формуле (6.77) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                        }
                    }
                    else
                    {
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib += "Вычисляем по формуле (8.152) высоту сжатой зоны X: \r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib += "Вычисляем по формуле (6.78) СП 295.1325800.2017 высоту сжатой зоны X: \r\n";
                        }
                    }
                    // Uses the support mu values just computed. An X larger than jh1_pr switches
                    // Ired to the web-plus-overhang form below.
                    xHeight = h0 * (Math.Sqrt(zCoef * zCoef + 2.0 * (muAs2 + muAs1 * Conversion.Val(Text1[25].Text) / h0)) - zCoef);
                    if (kot == 1)
                    {
                        sprogib = sprogib + "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + Strings.Format(xHeight, "0.0000") + "см\r\n";
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Момент инерции приведенного сечения (формула 8.148): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Момент инерции приведенного сечения (формула 6.75 СП 295.1325800.2017): \r\n";
                    }
                    if (_Toolbar4_Button1.Checked | (_Toolbar4_Button3.Checked & !b_obmendvut) | (_Toolbar4_Button4.Checked & b_obmendvut))
                    {
                        qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    else if (xHeight <= jh1_pr)
                    {
                        qired = jb_pr * Math.Pow(xHeight, 3.0) / 3.0 + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = " + flangeWidthName + "*X*X*X/3+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    else
                    {
                        qired = Conversion.Val(Text1[1].Text) * 100.0 * Math.Pow(xHeight, 3.0) / 3.0 + jh1_pr * (jb_pr - Conversion.Val(Text1[1].Text) * 100.0) * Math.Pow(xHeight - jh1_pr / 2f, 2.0) + alphaS2 * qasprnff * Math.Pow(h0 - xHeight, 2.0) + alphaS1 * qasprvff * Math.Pow(xHeight - Conversion.Val(Text1[25].Text), 2.0);
                        if (kot == 1 & Module1.ktra == 0)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                        if (kot == 1 & Module1.ktra == 1)
                        {
                            sprogib = sprogib + "Ired = b*X*X*X/3+hf*(" + flangeWidthName + "-b)*(X-" + flangeHeightName + "/2)^2+As2*As*(h0-X)^2 = " + Strings.Format(qired, "0.0##") + "см4\r\n";
                        }
                    }
                    if (kot == 1 & Module1.ktra == 0)
                    {
                        sprogib += "Вычисляем кривизну на опоре справа по формуле (8.142): \r\n";
                    }
                    if (kot == 1 & Module1.ktra == 1)
                    {
                        sprogib += "Вычисляем кривизну на опоре справа по формуле (6.68) СП 295.1325800.2017: \r\n";
                    }
                    // Cracked right curvature. Together with curvatureLeft it forms the 0.5*(1/rl
                    // + 1/rr) term.
                    curvatureRight = mf / ebRed / qired;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "1/rr = Mf2/Eb,red/Ired =" + Strings.Format(curvatureRight, "0.0###############") + " (1/см)\r\n";
                    }
                    if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                    {
                        stiffness = ebRed * qired;
                        if (kot == 1)
                        {
                            sprogib = sprogib + "Жесткость сечения J = Eb,red*Ired =" + Strings.Format(stiffness, "0") + " (кг*см2)\r\n";
                        }
                    }
                }
            }
            // The coefficient S is a weighted average from a per-load table when ktipras is 0,
            // with each load weighted by the absolute value of its moment. ktipras 1 and 2 use a
            // fixed S instead.
            if (ktipras == 0)
            {
                if (erfref.Checked)
                {
                    if (!Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
                    {
                        if (kot == 1)
                        {
                            sprogib += "\r\nТаблица значений моментов на опоре\r\n";
                        }
                    }
                    else if (kot == 1)
                    {
                        sprogib += "\r\nТаблица значений моментов в середине пролета\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "по каждой нагрузке и коэффициента S: \r\n\r\n";
                    }
                    sumAbsMoment = 0.0;
                    sumWeighted = 0.0;
                    sumMoment = 0.0;
                    // Rows 1 to Rows-1 skip the header row 0. Column 1 holds a moment and column 2
                    // its S. For example, rows (10, 0.1042) and (-30, 0.125) give Σ|M| = 40, Σ|M|S
                    // ≈ 4.792 and S ≈ 0.1198, with sumMoment = -20.
                    for (row = 1; row <= MS3.Rows - 1; row++)
                    {
                        MS3.Row = row;
                        MS3.Col = 1;
                        rowMoment = Conversion.Val(MS3.Text);
                        MS3.Col = 2;
                        rowS = Conversion.Val(MS3.Text);
                        sumAbsMoment += Math.Abs(rowMoment);
                        sumMoment += rowMoment;
                        sumWeighted += Math.Abs(rowMoment) * rowS;
                    }
                    // A table whose moments are all zero yields S = 0, which removes the
                    // span-curvature part of the deflection.
                    if (sumAbsMoment != 0.0)
                    {
                        sCoef = sumWeighted / sumAbsMoment;
                    }
                    else
                    {
                        sCoef = 0.0;
                    }
                    if (kot == 1)
                    {
                        sprogib += "\r\n\r\nCредневзвешенное значение коэффициента S:\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "S = " + Strings.Format(sCoef, "0.0################") + "\r\n";
                    }
                }
                else
                {
                    if (!Combo1[1].Visible & (((_Toolbar3_Button2.Checked ? true : false) & (_Toolbar3_Button6.Checked ? true : false)) || Option7[6].Checked || Option7[12].Checked))
                    {
                        if (kot == 1)
                        {
                            sprogib += "\r\nТаблица значений моментов на опоре\r\n";
                        }
                    }
                    else if (kot == 1)
                    {
                        sprogib += "\r\nТаблица значений моментов в середине пролета\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "по каждой длительной нагрузке и коэффициента S: \r\n\r\n";
                    }
                    // For long-term loads, Form4's MS5 is resized to MS4's row count and filled
                    // row by row. Column 0 and column 2 come from MS3, and column 1 comes from
                    // MS4, so the moments are the long-term ones while the S values stay from MS3.
                    My.MyProject.Forms.Form4.MS5.Rows = My.MyProject.Forms.Form4.MS4.Rows;
                    for (row = 1; row <= My.MyProject.Forms.Form4.MS4.Rows - 1; row++)
                    {
                        My.MyProject.Forms.Form4.MS4.Row = row;
                        My.MyProject.Forms.Form4.MS5.Row = row;
                        MS3.Row = row;
                        My.MyProject.Forms.Form4.MS4.Col = 0;
                        My.MyProject.Forms.Form4.MS5.Col = 0;
                        MS3.Col = 0;
                        My.MyProject.Forms.Form4.MS5.Text = MS3.Text;
                        My.MyProject.Forms.Form4.MS4.Col = 1;
                        My.MyProject.Forms.Form4.MS5.Col = 1;
                        MS3.Col = 1;
                        My.MyProject.Forms.Form4.MS5.Text = My.MyProject.Forms.Form4.MS4.Text;
                        // Conversion.Val treats only a period as a decimal separator, so "1,5"
                        // would read as 1. Only the first comma is replaced, turning "1,5" into
                        // "1.5".
                        commaPos = (short)Strings.InStr(1, My.MyProject.Forms.Form4.MS5.Text, ",", CompareMethod.Text);
                        if (commaPos > 0)
                        {
                            My.MyProject.Forms.Form4.MS5.Text = Strings.Left(My.MyProject.Forms.Form4.MS5.Text, commaPos - 1) + "." + Strings.Right(My.MyProject.Forms.Form4.MS5.Text, Strings.Len(My.MyProject.Forms.Form4.MS5.Text) - commaPos);
                        }
                        My.MyProject.Forms.Form4.MS4.Col = 2;
                        My.MyProject.Forms.Form4.MS5.Col = 2;
                        MS3.Col = 2;
                        My.MyProject.Forms.Form4.MS5.Text = MS3.Text;
                    }
                    sumAbsMoment = 0.0;
                    sumWeighted = 0.0;
                    sumMoment = 0.0;
                    // Same weighted average as for total loads, but over the rebuilt MS5 rows, so
                    // S reflects the long-term moments.
                    for (row = 1; row <= My.MyProject.Forms.Form4.MS5.Rows - 1; row++)
                    {
                        My.MyProject.Forms.Form4.MS5.Row = row;
                        My.MyProject.Forms.Form4.MS5.Col = 1;
                        rowMoment = Conversion.Val(My.MyProject.Forms.Form4.MS5.Text);
                        My.MyProject.Forms.Form4.MS5.Col = 2;
                        rowS = Conversion.Val(My.MyProject.Forms.Form4.MS5.Text);
                        sumAbsMoment += Math.Abs(rowMoment);
                        sumMoment += rowMoment;
                        sumWeighted += Math.Abs(rowMoment) * rowS;
                    }
                    if (sumAbsMoment != 0.0)
                    {
                        sCoef = sumWeighted / sumAbsMoment;
                    }
                    else
                    {
                        sCoef = 0.0;
                    }
                    if (kot == 1)
                    {
                        sprogib += "\r\n\r\nCредневзвешенное значение коэффициента S:\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib = sprogib + "S = " + Strings.Format(sCoef, "0.0################") + "\r\n";
                    }
                }
            }
            else
            {
                // Equal to 5/48. With this value the (1/8 - S) factor in the support formula
                // becomes 1/48.
                sCoef = 0.10416666666666667;
                if (kot == 1)
                {
                    sprogib += "\r\n\r\nЗначение коэффициента S:\r\n";
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "S = " + Strings.Format(sCoef, "0.0################") + "\r\n";
                }
            }
            // span is in millimetres. For ktipras 0, Text1[2] is multiplied by 1000, so 6 gives
            // 6000. For ktipras 1 and 2 the Fm4 length is used as it is. The same span feeds the
            // deflection, the cantilever term and the span/N limits.
            if (ktipras == 0)
            {
                span = Conversion.Val(Text1[2].Text) * 1000.0;
            }
            else
            {
                if (ktipras == 1)
                {
                    span = Conversion.Val(My.MyProject.Forms.Fm4.Text3[6].Text);
                }
                if (ktipras == 2)
                {
                    span = Conversion.Val(My.MyProject.Forms.Fm4.Text3[8].Text);
                }
            }
            sign = 1;
            // With no support moments, sign becomes -1 when itrm is 2 and Toolbar3 button 6 is
            // pressed, or when itrm is 1 and it is not.
            if (rightAll == 0.0 & leftAll == 0.0)
            {
                if (itrm == 2 & (_Toolbar3_Button6.Checked ? true : false))
                {
                    sign = -1;
                }
                if (itrm == 1 & !(_Toolbar3_Button6.Checked ? true : false))
                {
                    sign = -1;
                }
                if (kot == 1)
                {
                    sprogib += "Вычисляем прогиб:\r\n";
                }
                // This Text5 line and the formula lines below are written whatever kot is.
                Text5.Text = Text5.Text + "Вычисляем прогиб:\r\n";
                // span/10 gives centimetres to match the 1/cm curvature, and the final ×10 returns
                // millimetres. For example, S = 5/48, span 6000 and curvature 1e-5 give
                // 0.10417*360000*1e-5*10 ≈ 3.75 mm.
                deflection = sCoef * Math.Pow(span / 10.0, 2.0) * curvature * 10.0 * sign;
                if (kot == 1 & sign == 1)
                {
                    sprogib = sprogib + "f = S*L*L*(1/r) = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                if (kot == 1 & sign == -1)
                {
                    sprogib = sprogib + "f = -S*L*L*(1/r) = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                if (sign == 1)
                {
                    Text5.Text = Text5.Text + "f = S*L*L*(1/r) = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                if (sign == -1)
                {
                    Text5.Text = Text5.Text + "f = -S*L*L*(1/r) = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                // Cantilever layouts add a deflection from the rotation of the console support.
                // iop9 6 uses row 7 of qrmax and st12; iop9 12 uses row 7 plus Combo6's index.
                if ((ikons != 0) & ((iop9 == 6) | (iop9 == 12)))
                {
                    if (iop9 == 6)
                    {
                        if (erfref.Checked)
                        {
                            supportMoment = Module1.qrmax[7, 1];
                        }
                        else
                        {
                            supportMoment = Module1.qrmax[7, 3];
                        }
                        consoleSpan = Conversion.Val(Module1.st12[2, 7]);
                        consoleIndex = 7;
                    }
                    else
                    {
                        // For iop9 12 the support moment is negated, and erfref picks column 2 or
                        // 4 (instead of 1 or 3). The checked blocks raise an OverflowException if
                        // the index sum or its cast to short overflows.
                        if (erfref.Checked)
                        {
                            supportMoment = -Module1.qrmax[checked(7 + Combo6.SelectedIndex), 2];
                        }
                        else
                        {
                            supportMoment = -Module1.qrmax[checked(7 + Combo6.SelectedIndex), 4];
                        }
                        consoleSpan = Conversion.Val(Module1.st12[2, checked(7 + Combo6.SelectedIndex)]);
                        consoleIndex = checked((short)(7 + Combo6.SelectedIndex));
                    }
                    // rotation collects moment-area terms over the console length L. The support
                    // moment adds M*L³/6, uniform loads subtract q*L⁴/24, point loads subtract
                    // P*(L-a)³/6 and applied moments add M*(L-a)²/2. The sum is divided by E*I*L
                    // further down.
                    rotation = supportMoment * Math.Pow(consoleSpan, 3.0) / 6.0;
                    // With Check2[0] checked, ipsv is set to 7 and psv() is called before npsv is
                    // read, so the value psv() leaves is applied as a uniform load.
                    if (Check2[0].Checked)
                    {
                        ipsv = 7;
                        psv();
                        rotation -= npsv * Math.Pow(consoleSpan, 4.0) / 24.0;
                    }
                    // st13 row 0 always counts, and row 1 only when erfref is checked. Rows 6, 2
                    // and 4 are summed and halved and always count. Rows 7, 3 and 5 are treated
                    // the same way but only with erfref checked.
                    load = Conversion.Val(st13[0, consoleIndex]);
                    rotation -= load * Math.Pow(consoleSpan, 4.0) / 24.0;
                    load = Conversion.Val(st13[1, consoleIndex]);
                    if (erfref.Checked)
                    {
                        rotation -= load * Math.Pow(consoleSpan, 4.0) / 24.0;
                    }
                    load = Conversion.Val(st13[6, consoleIndex]) + Conversion.Val(st13[2, consoleIndex]) + Conversion.Val(st13[4, consoleIndex]);
                    rotation -= load / 2.0 * Math.Pow(consoleSpan, 4.0) / 24.0;
                    load = Conversion.Val(st13[7, consoleIndex]) + Conversion.Val(st13[3, consoleIndex]) + Conversion.Val(st13[5, consoleIndex]);
                    if (erfref.Checked)
                    {
                        rotation -= load / 2.0 * Math.Pow(consoleSpan, 4.0) / 24.0;
                    }
                    // Distributed segments from formq.MS6, with columns for intensity, start,
                    // length and type. Only rows 1 to Rows-2 are read. Each segment is the
                    // difference of two loads running to the end: for q = 1, L = 100, a = 20 and c
                    // = 30 it subtracts (80⁴ - 50⁴)/24 ≈ 1446250. For iop9 12, starts are mirrored
                    // as L - a. Type 0 always counts, and type 1 only with erfref checked.
                    for (loadRow = 1; loadRow <= My.MyProject.Forms.formq.MS6[consoleIndex].Rows - 2; loadRow++)
                    {
                        My.MyProject.Forms.formq.MS6[consoleIndex].Row = loadRow;
                        My.MyProject.Forms.formq.MS6[consoleIndex].Col = 1;
                        load = Conversion.Val(My.MyProject.Forms.formq.MS6[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS6[consoleIndex].Col = 2;
                        loadPos = Conversion.Val(My.MyProject.Forms.formq.MS6[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS6[consoleIndex].Col = 3;
                        loadLength = Conversion.Val(My.MyProject.Forms.formq.MS6[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS6[consoleIndex].Col = 4;
                        loadType = Conversion.Val(My.MyProject.Forms.formq.MS6[consoleIndex].Text);
                        if (iop9 == 12)
                        {
                            loadPos = consoleSpan - loadPos;
                        }
                        if (loadType == 0.0)
                        {
                            rotation -= load * Math.Pow(consoleSpan - loadPos, 4.0) / 24.0;
                            rotation += load * Math.Pow(consoleSpan - loadPos - loadLength, 4.0) / 24.0;
                        }
                        if ((loadType == 1.0) & erfref.Checked)
                        {
                            rotation -= load * Math.Pow(consoleSpan - loadPos, 4.0) / 24.0;
                            rotation += load * Math.Pow(consoleSpan - loadPos - loadLength, 4.0) / 24.0;
                        }
                    }
                    // Point loads from MS1, with columns for force, position and type. For
                    // example, P = 100 at a = 50 on L = 150 subtracts 100*100³/6 ≈ 1666667. The
                    // same mirroring and type rules apply.
                    for (loadRow = 1; loadRow <= My.MyProject.Forms.formq.MS1[consoleIndex].Rows - 2; loadRow++)
                    {
                        My.MyProject.Forms.formq.MS1[consoleIndex].Row = loadRow;
                        My.MyProject.Forms.formq.MS1[consoleIndex].Col = 1;
                        load = Conversion.Val(My.MyProject.Forms.formq.MS1[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS1[consoleIndex].Col = 2;
                        loadPos = Conversion.Val(My.MyProject.Forms.formq.MS1[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS1[consoleIndex].Col = 3;
                        loadType = Conversion.Val(My.MyProject.Forms.formq.MS1[consoleIndex].Text);
                        if (iop9 == 12)
                        {
                            loadPos = consoleSpan - loadPos;
                        }
                        if (loadType == 0.0)
                        {
                            rotation -= load * Math.Pow(consoleSpan - loadPos, 3.0) / 6.0;
                        }
                        if ((loadType == 1.0) & erfref.Checked)
                        {
                            rotation -= load * Math.Pow(consoleSpan - loadPos, 3.0) / 6.0;
                        }
                    }
                    // Applied moments from MS5. For iop9 12 the position is mirrored and the
                    // moment's sign is reversed before the M*(L-a)²/2 term is added.
                    for (loadRow = 1; loadRow <= My.MyProject.Forms.formq.MS5[consoleIndex].Rows - 2; loadRow++)
                    {
                        My.MyProject.Forms.formq.MS5[consoleIndex].Row = loadRow;
                        My.MyProject.Forms.formq.MS5[consoleIndex].Col = 1;
                        load = Conversion.Val(My.MyProject.Forms.formq.MS5[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS5[consoleIndex].Col = 2;
                        loadPos = Conversion.Val(My.MyProject.Forms.formq.MS5[consoleIndex].Text);
                        My.MyProject.Forms.formq.MS5[consoleIndex].Col = 3;
                        loadType = Conversion.Val(My.MyProject.Forms.formq.MS5[consoleIndex].Text);
                        if (iop9 == 12)
                        {
                            loadPos = consoleSpan - loadPos;
                            load = 0.0 - load;
                        }
                        if (loadType == 0.0)
                        {
                            rotation += load * Math.Pow(consoleSpan - loadPos, 2.0) / 2.0;
                        }
                        if ((loadType == 1.0) & erfref.Checked)
                        {
                            rotation += load * Math.Pow(consoleSpan - loadPos, 2.0) / 2.0;
                        }
                    }
                    // Divides by Text20 times 10, by b*h³/12 built from st12 rows 1 and 0 of that
                    // console, and by the console length. The report then prints the result as an
                    // angle in radians.
                    rotation = rotation / Conversion.Val(Text20.Text) / 10.0 / (Conversion.Val(Module1.st12[1, consoleIndex]) * Math.Pow(Conversion.Val(Module1.st12[0, consoleIndex]), 3.0) / 12.0) / consoleSpan;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "Угол поворота опоры консоли без учета нагрузки на консоли Ф = " + Strings.Format(rotation, "0.0000000000#") + "рад\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Дополнительный прогиб консоли от поворота сечения на опоре:\r\n";
                    }
                    // The rotation acts over the main span in mm. For example, 6000 and 0.001 rad
                    // give about -6.0 mm, which is added to the span deflection.
                    extraDeflection = 0.0 - span * Math.Tan(rotation);
                    if (kot == 1)
                    {
                        sprogib = sprogib + "f' = -L*tg(ф) = " + Strings.Format(extraDeflection, "0.0#") + "мм\r\n";
                    }
                    if (kot == 1)
                    {
                        sprogib += "Окончательный прогиб:\r\n";
                    }
                    deflection += extraDeflection;
                    if (kot == 1)
                    {
                        sprogib = sprogib + "f = f+f' = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                    }
                }
            }
            else
            {
                // With support moments present, the sign comes from sumMoment: a negative net
                // table moment flips the result.
                if (sumMoment < 0.0)
                {
                    sign = -1;
                }
                if (kot == 1)
                {
                    sprogib += "Вычисляем прогиб:\r\n";
                }
                Text5.Text = Text5.Text + "Вычисляем прогиб:\r\n";
                // For example, curvature 1e-5, S = 5/48, side curvatures of 4e-6 each and span
                // 6000 give (1.0417e-6 - 4e-6/48)*360000*10 ≈ 3.45 mm. Larger support curvatures
                // reduce the result when S is below 1/8.
                deflection = (curvature * sCoef - 0.5 * (curvatureLeft + curvatureRight) * (1.0 / 8.0 - sCoef)) * Math.Pow(span / 10.0, 2.0) * 10.0 * sign;
                if (kot == 1 & sign == 1)
                {
                    sprogib = sprogib + "f = ((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                if (kot == 1 & sign == -1)
                {
                    sprogib = sprogib + "f = -((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                // In this branch Text5 receives the formula only when kot is 1, unlike the branch
                // without support moments.
                if (kot == 1 & sign == 1)
                {
                    Text5.Text = Text5.Text + "f = ((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
                if (kot == 1 & sign == -1)
                {
                    Text5.Text = Text5.Text + "f = -((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + Strings.Format(deflection, "0.0#") + "мм\r\n";
                }
            }
            // With imntop at 1 and a value already shown, the earlier Text25 text is parsed after
            // a comma is turned into a point, so "4,2 мм" reads as 4.2. Text25, its colour and the
            // limit check are not touched here. Only the report is swapped back when the earlier
            // magnitude exceeds the new deflection.
            if (imntop == 1 & (Operators.CompareString(Text25.Text, "---", false) != 0))
            {
                prevValue = Text25.Text;
                commaPos = checked((short)Strings.InStr(1, prevValue, ",", CompareMethod.Text));
                if (commaPos > 0)
                {
                    prevValue = Strings.Left(prevValue, commaPos - 1) + "." + Strings.Right(prevValue, Strings.Len(prevValue) - commaPos);
                }
                if (Math.Abs(Conversion.Val(prevValue)) > deflection)
                {
                    sprogib = savedReport;
                }
            }
            else
            {
                // A negative deflection with sign 1 is reset to zero, the report is cleared and
                // Text25 is tinted with a fixed OLE colour before the limit check.
                if (sign == 1 & deflection < 0.0)
                {
                    deflection = 0.0;
                    sprogib = "";
                    Text25.BackColor = System.Drawing.ColorTranslator.FromOle(16777152);
                }
                // Shown with one decimal followed by " мм". This is the text that the imntop
                // branch parses on a later call.
                Text25.Text = Strings.Format(deflection, "0.0") + " мм";
                // The limit options are tested in turn, so if several are checked the last match
                // wins, and fzad is tested last. For example, span 6000 with f200 gives 30 mm.
                // fzad takes the limit directly from fzad1.
                if (f120.Checked)
                {
                    deflectionLimit = span / 120.0;
                }
                if (f150.Checked)
                {
                    deflectionLimit = span / 150.0;
                }
                if (f200.Checked)
                {
                    deflectionLimit = span / 200.0;
                }
                if (f250.Checked)
                {
                    deflectionLimit = span / 250.0;
                }
                if (f300.Checked)
                {
                    deflectionLimit = span / 300.0;
                }
                if (f400.Checked)
                {
                    deflectionLimit = span / 400.0;
                }
                if (f500.Checked)
                {
                    deflectionLimit = span / 500.0;
                }
                if (fzad.Checked)
                {
                    deflectionLimit = Conversion.Val(fzad1.Text);
                }
                if (kot == 1)
                {
                    sprogib = sprogib + "Максимально допустимый прогиб fult = " + Strings.Format(deflectionLimit, "0.0#") + "мм\r\n";
                }
                Text5.Text = Text5.Text + "Максимально допустимый прогиб fult = " + Strings.Format(deflectionLimit, "0.0#") + "мм\r\n";
                // The magnitude is compared, so deflections of either sign are checked against the
                // same limit.
                if (Math.Abs(deflection) > deflectionLimit)
                {
                    Text25.BackColor = System.Drawing.Color.Red;
                    if (kot == 1)
                    {
                        sprogib += "Превышено значение допустимого прогиба !\r\n";
                    }
                    Text5.Text = Text5.Text + "Превышено значение допустимого прогиба !\r\n";
                    // Text5 is tinted with a fixed OLE colour only when hrthdcd is checked and
                    // either errtg is checked with kerrtg equal to 3 or -1, or kpod is 1.
                    if ((errtg.Checked & (kerrtg == 3) & hrthdcd.Checked) | (errtg.Checked & (kerrtg == -1) & hrthdcd.Checked) | ((kpod == 1) & hrthdcd.Checked))
                    {
                        Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255);
                    }
                }
                else
                {
                    Text25.BackColor = System.Drawing.Color.Lime;
                }
            }
        }
    }
}
