/*
 * Checks a rectangular reinforced-concrete section under axial force N (qdsvn) and moment M (qm)
 * as an eccentrically compressed element. In report mode it writes the full derivation to Form3.R1
 * and a short summary to Text5. The single method raises M for accidental eccentricity and, when
 * L0/h is at least 4, multiplies it by the buckling factor eta. It then derives the required steel
 * area qasvn and compares the design moment Mr with the section capacity. The field ikonvnec
 * selects the mode: 0 reports and checks the bars given by qrkn and qrdn, while any other value
 * stays silent and grows qasvn in 5% steps until the capacity suffices. Results leave through
 * shared fields such as qsvon, qasvn, qmvn, kpapvn and krpvn.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace bravozo;

internal partial class balka : Form
{
    /// <summary>
    /// Runs the whole check in one pass. Callers set qdsvn, qm, qdsvl, qb, qh, qh0, qrb and the
    /// form inputs first, and read qsvon, qasvn, qmvn, kpapvn and krpvn afterwards. qm is put back
    /// to its input value on success and before each retry; the paths that return earlier leave it
    /// at the raised value.
    /// </summary>
    private void vnec()
    {
        // alphaN and xiValue are assigned only in the branch for counted compression bars. They
        // are read only in the loop branch guarded by the same hkdj/ktra condition, so their
        // default values never reach a result.
        double alphaN = default;
        double stiffness = default;
        double storedEccentricity = default;
        double xiValue = default;
        double reinforcementRatio = default;
        // In mode 1 the trial reinforcement is a single bar of diameter 0.01, so rebarArea starts
        // near 7.85e-5. The required area qasvn computed later then drives the search loop
        // instead.
        if (ikonvnec == 1)
        {
            qrkn = 1.0;
            qrdn = 0.01;
        }
        // qmvn is cleared before the force test, so a call with N <= 0 leaves it at zero.
        qmvn = 0.0;
        // The input moment is kept so that qm can be restored after it has been raised for
        // accidental eccentricity.
        double momentInput = qm;
        // Area of qrkn bars of diameter qrdn, with pi taken as 3.1415. For example, 4 bars of 2
        // give 4*4/4*3.1415 = 12.566.
        double rebarArea = qrkn * Math.Pow(qrdn, 2.0) / 4.0 * 3.1415;
        // Everything below divides by N, so zero or negative force ends the check with no report
        // and no result fields changed except qmvn.
        if (qdsvn <= 0.0)
        {
            return;
        }
        // Headings are written only in report mode. iarm_sva selects the pile wording, and ivn
        // selects sub-column versus a generic element. kcom, 1 or 2, selects the Mx/Nmax or
        // My/Nmin variant.
        if (ikonvnec == 0)
        {
            if (Module1.iarm_sva == 0)
            {
                if (ivn == 0)
                {
                    if (Module1.kcom == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n<< Расчет подколонника на Мх (как внецентренно сжатого элемента) >>\r\n\r\n";
                    }
                    if (Module1.kcom == 2)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n<< Расчет подколонника на Мy (как внецентренно сжатого элемента) >>\r\n\r\n";
                    }
                    if (Module1.kcom == 1)
                    {
                        Text5.Text = Text5.Text + "\r\nРасчет подколонника на Мх (как внецентренно сжатого элемента)";
                    }
                    if (Module1.kcom == 2)
                    {
                        Text5.Text = Text5.Text + "\r\nРасчет подколонника на Мy (как внецентренно сжатого элемента)";
                    }
                }
                else
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n<< Расчет внецентренно сжатого элемента >>\r\n\r\n";
                }
            }
            else
            {
                if (Module1.kcom == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n<< Расчет сваи на Nmax (как внецентренно сжатого элемента) >>\r\n\r\n";
                }
                if (Module1.kcom == 2)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "\r\n<< Расчет сваи на Nmin (как внецентренно сжатого элемента) >>\r\n\r\n";
                }
                if (Module1.kcom == 1)
                {
                    Text5.Text = Text5.Text + "\r\nРасчет сваи на Nmax (как внецентренно сжатого элемента)";
                }
                if (Module1.kcom == 2)
                {
                    Text5.Text = Text5.Text + "\r\nРасчет сваи на Nmin (как внецентренно сжатого элемента)";
                }
            }
            // kot == 1 adds the code-reference line under the heading.
            if (kot == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "[Расчет внецентренно сжатого элемента согласно требованийСП63.13330.2018 п.8.1.14...8.1.16]\r\n\r\n";
            }
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Заданный эксцентриситет e0 = M/N = " + Strings.Format(qm / qdsvn, "0.0##") + "см\r\n";
        }
        // e0 = M/N is defined because N > 0 at this point. kcom decides which of the two case
        // fields keeps it.
        double givenEccentricity = qm / qdsvn;
        // eccentricity collects the accidental eccentricity ea as the largest of L/600, h/30 and
        // 1. For L = 300 and h = 60 that is max(0.5, 2, 1) = 2.
        double eccentricity = 0.0;
        if (Module1.kcom == 1)
        {
            qea0_cos1 = givenEccentricity;
        }
        if (Module1.kcom == 2)
        {
            qea0_cos2 = givenEccentricity;
        }
        double randomEccentricity = qdsvl / 600.0;
        if (randomEccentricity > eccentricity)
        {
            eccentricity = randomEccentricity;
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Cлучайный эксцентриситет ea1 = hог/600 = " + Strings.Format(randomEccentricity, "0.0#") + "см\r\n";
        }
        randomEccentricity = qh / 30.0;
        if (randomEccentricity > eccentricity)
        {
            eccentricity = randomEccentricity;
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Cлучайный эксцентриситет ea2 = h/30 = " + Strings.Format(randomEccentricity, "0.0#") + "см\r\n";
        }
        // The 1 floor ensures ea, and therefore the design eccentricity e below, is never under 1.
        if (1.0 > eccentricity)
        {
            eccentricity = 1.0;
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text += "Cлучайный эксцентриситет ea3 = 1см\r\n";
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем большее значение eа =" + Strings.Format(eccentricity, "0.0#") + "см\r\n";
        }
        if (ikonvnec == 0)
        {
            Text5.Text = Text5.Text + "Экцентриситет eа =" + Strings.Format(eccentricity, "0.0#") + "см\r\n";
        }
        // The accidental value is saved per load case; the second case field is stored as a float.
        storedEccentricity = eccentricity;
        if (Module1.kcom == 1)
        {
            qeax_cos1 = storedEccentricity;
        }
        if (Module1.kcom == 2)
        {
            qeax_cos2 = (float)storedEccentricity;
        }
        // When vnecent_sluch is checked, the design eccentricity is the larger of e0 and ea.
        // Otherwise the two are added, e = ea + e0.
        if (vnecent_sluch.Checked)
        {
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Колонна является элементом статически неопределимой конструкции\r\n";
            }
            if (givenEccentricity > eccentricity)
            {
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Cлучайный эксцентриситет ea<e0\r\n";
                }
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Расчетный эксцентриситет (е) принимаем е=е0\r\n";
                }
                eccentricity = givenEccentricity;
            }
            else
            {
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Cлучайный эксцентриситет ea>e0\r\n";
                }
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Расчетный эксцентриситет (е) принимаем е=еa\r\n";
                }
            }
        }
        else
        {
            // For example, e0 = 10 and ea = 2 give e = 12. Because ea is at least 1 and N is
            // positive, this branch always makes e*N exceed M, so the moment is always raised at
            // the next step.
            eccentricity += givenEccentricity;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Суммарный эксцентриситет e = ea+e0 = " + Strings.Format(eccentricity, "0.0#") + "см\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text = Text5.Text + "Суммарный эксцентриситет e = ea+e0 = " + Strings.Format(eccentricity, "0.0#") + "см\r\n";
            }
        }
        // After this block qm >= e*N >= N > 0, because e is at least 1. This keeps the later
        // division by qm in the fl step finite.
        qmvn = qm;
        if (qm < eccentricity * qdsvn)
        {
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Корректируем значение расчетного момента с учетом случайного экцентриситета\r\n";
            }
            // Raised moment M = N*e. For example, e = 12 and N = 10000 give M = 120000. qmvn
            // records the moment actually used.
            qm = eccentricity * qdsvn;
            qmvn = qm;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "М = N*e =" + Strings.Format(qm, "0.0#") + "кг*см\r\n";
            }
        }
        double effectiveLength;
        // Effective-length rule. If the command line starts with "svaya", L0 is 1.2*L when
        // iarm_sva == 0 and L otherwise. Without it, ivn == 0 gives 2*L, and any other ivn
        // multiplies L by the factor typed in Text1[9].
        if (Operators.CompareString(Strings.Left(Interaction.Command(), 5), "svaya", false) == 0)
        {
            if (Module1.iarm_sva == 0)
            {
                effectiveLength = qdsvl * 1.2;
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем расчетную длину L0 = hог*1.2 = " + Strings.Format(effectiveLength, "0.0#") + "см\r\n";
                }
                if (ikonvnec == 0)
                {
                    Text5.Text = Text5.Text + "Расчетная длина L0 = L*1.2 = " + Strings.Format(effectiveLength, "0.0#") + "см\r\n";
                }
            }
            else
            {
                effectiveLength = qdsvl;
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем расчетную длину L0 = hог = " + Strings.Format(effectiveLength, "0.0#") + "см\r\n";
                }
            }
        }
        else if (ivn == 0)
        {
            effectiveLength = qdsvl * 2.0;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем расчетную длину L0 = hог*2 = " + Strings.Format(effectiveLength, "0.0#") + "см\r\n";
            }
        }
        else
        {
            // Conversion.Val returns 0 for text that does not begin with a number. That makes L0
            // zero, and the slenderness test below then keeps eta at 1.
            effectiveLength = qdsvl * Conversion.Val(Text1[9].Text);
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициет расчетной длины Крд = " + Strings.Format(Conversion.Val(Text1[9].Text), "0.0#") + "\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Принимаем расчетную длину L0 = hог*Крд = " + Strings.Format(effectiveLength, "0.0#") + "см\r\n";
            }
        }
        // Slenderness L0/h below 4 skips the buckling analysis entirely and leaves Mr equal to the
        // raised M.
        double slenderness = effectiveLength / qh;
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Гибкость элемента L0/h = " + Strings.Format(slenderness, "0.0#") + "\r\n";
        }
        double designMoment;
        double capacityMoment;
        double etaCoefficient;
        if (slenderness < 4.0)
        {
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Гибкость элемента L0/h<4, принимаем коэффициенты nv=1 и nh=1\r\n";
            }
            etaCoefficient = 1.0;
            designMoment = qm * etaCoefficient;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Значение расчетного момента с учетом коэффициентов nv и nh:\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Mr = M*nv = " + Strings.Format(designMoment, "0") + "кг*см\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text = Text5.Text + "Mr(расчетный) = " + Strings.Format(designMoment, "0") + "кг*см\r\n";
            }
        }
        else
        {
            // qalf is the ratio the report labels Es/Eb: Module1.les divided by the value in
            // Text20.
            qalf = Module1.les / Conversion.Val(Text20.Text);
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь растянутой арматуры Аs = " + Strings.Format(rebarArea, "0.0##") + "см2\r\n";
            }
            if (ikonvnec == 0)
            {
                if (!hkdj.Checked || Module1.ktra == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Сжатую арматуру не учитываем\r\n";
                }
                if (hkdj.Checked && Module1.ktra == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Площадь сжатой арматуры Аs' = " + Strings.Format(rebarArea, "0.0##") + "см2\r\n";
                }
            }
            // ma = As/(b*h)*qalf. As is doubled when compression bars are counted, which is when
            // hkdj is checked and ktra == 0.
            reinforcementRatio = ((!hkdj.Checked || Module1.ktra == 1) ? (rebarArea / qb / qh * qalf) : (rebarArea * 2.0 / qb / qh * qalf));
            if (ikonvnec == 0)
            {
                if (!hkdj.Checked || Module1.ktra == 1)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение ma = As/b/h*Es/Eb = " + Strings.Format(reinforcementRatio, "0.0##") + "\r\n";
                }
                if (hkdj.Checked && Module1.ktra == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение ma = (As+As')/b/h*Es/Eb = " + Strings.Format(reinforcementRatio, "0.0##") + "\r\n";
                }
            }
            // qrmmaxcrc3 is the short-term part Msh = M*(1 - k), with k read from Text1[28]. The
            // long-term part printed as Ml is then M - Msh = k*M.
            qrmmaxcrc3 = qm - qm * Conversion.Val(Text1[28].Text);
            // Relative eccentricity e/h is clamped to 0.15..1.5. For example, e = 3 and h = 60
            // give 0.05, which is raised to 0.15.
            double deltaE = eccentricity / qh;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициент бе = e/h = " + Strings.Format(eccentricity / qh, "0.0##") + "\r\n";
            }
            if (deltaE < 0.15)
            {
                deltaE = 0.15;
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Полученное значение бе < 0.15, принимаем бе = 0.15\r\n";
                }
            }
            if (deltaE > 1.5)
            {
                deltaE = 1.5;
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Полученное значение бе > 1.5, принимаем бе = 1.5\r\n";
                }
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Расчетный момент от действия расчетных продолжительных и постоянных нагрузок Ml = " + Strings.Format(qm - qrmmaxcrc3, "0.0##") + "кг*см\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Расчетный момент от действия расчетных кратковременных нагрузок Msh = " + Strings.Format(qrmmaxcrc3, "0.0##") + "кг*см\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Расчетный момент от действия всех расчетных нагрузок M = " + Strings.Format(qm, "0.0##") + "кг*см\r\n";
            }
            // fl = 1 + Ml/M = 1 + k, capped at 2, so any k above 1 has no further effect on the
            // stiffness.
            double phiL = 1.0 + (qm - qrmmaxcrc3) / qm;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Коэффициент fl (учитывает влияние длительного действия нагрузки на прогиб элемента:\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "fl = 1+Ml/M = " + Strings.Format(phiL, "0.0##") + "\r\n";
            }
            if (phiL > 2.0)
            {
                phiL = 2.0;
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Полученное значение fl>2, принимаем fl = 2\r\n";
                }
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Жесткость железобетонного элемента в предельной стадии:\r\n";
            }
            // With ktra == 0 the stiffness adds the steel term 0.175*ma*((h0 - a')/h)^2 to the
            // concrete term 0.0125/(fl*(0.3 + deltaE)), with a' read from Text1[25]. With ktra ==
            // 1 only the concrete term is used.
            if (Module1.ktra == 0)
            {
                stiffness = Conversion.Val(Text20.Text) * qb * Math.Pow(qh, 3.0) * (0.0125 / phiL / (0.3 + deltaE) + 0.175 * reinforcementRatio * Math.Pow((qh0 - Conversion.Val(Text1[25].Text)) / qh, 2.0));
            }
            if (Module1.ktra == 1)
            {
                stiffness = Conversion.Val(Text20.Text) * qb * Math.Pow(qh, 3.0) * 0.0125 / phiL / (0.3 + deltaE);
            }
            if (ikonvnec == 0 && Module1.ktra == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "D = Eb*b*h*h*h*(0.0125/fl/(0.3+бе)+0.175*ma*(h0-a')/h*(h0-a')/h) = " + Strings.Format(stiffness, "0") + "кг*см2\r\n";
            }
            if (ikonvnec == 0 && Module1.ktra == 1)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "D = Eb*b*h*h*h*0.0125/fl/(0.3+бе) = " + Strings.Format(stiffness, "0") + "кг*см2\r\n";
            }
            // 9.8696... is pi squared, so Ncr = pi^2*D/L0^2.
            double criticalForce = 9.86960439738358 * stiffness / Math.Pow(effectiveLength, 2.0);
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Условная критическая сила (формула 8.15):\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Ncr = Pi*Pi*D/L0/L0 = " + Strings.Format(criticalForce, "0") + "кг\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text = Text5.Text + "Ncr = " + Strings.Format(criticalForce, "0") + "кг\r\n";
            }
            // In report mode, N >= Ncr stops the check. When Ncr is positive, qsvon holds N/Ncr,
            // the factor by which the force reaches or exceeds the critical force.
            if (criticalForce <= qdsvn && ikonvnec == 0)
            {
                if (criticalForce > 0.0)
                {
                    qsvon = qdsvn / criticalForce;
                }
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "N > Ncr - необходимо увеличить размеры сечения !\r\n";
                }
                if (ikonvnec == 0)
                {
                    Text5.Text = Text5.Text + "N > Ncr - необходимо увеличить размеры сечения !\r\n";
                }
                return;
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Коэффициенты nv и nh вычисляем по формуле 8.14\r\n";
            }
            // eta = 1/(1 - N/Ncr). For example, N = 10000 and Ncr = 50000 give 1.25, so Mr =
            // 1.25*M.
            etaCoefficient = 1.0 / (1.0 - qdsvn / criticalForce);
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "nv = nh = 1/(1-N/Ncr) = " + Strings.Format(etaCoefficient, "0.0####") + "\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text = Text5.Text + "nv = nh = " + Strings.Format(etaCoefficient, "0") + "\r\n";
            }
            designMoment = qm * etaCoefficient;
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Значение расчетного момента с учетом коэффициентов nv и nh:\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Mr = M*nv = " + Strings.Format(designMoment, "0") + "кг*см\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text = Text5.Text + "Mr(расчетный) = " + Strings.Format(designMoment, "0") + "кг*см\r\n";
            }
        }
        // alpha_m = Mr/(Rb*b*h0^2) is compared below with alpha_R. In the tension-only branch it
        // also feeds the square-root formula.
        qa0 = designMoment / qrb / qb / Math.Pow(qh0, 2.0);
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text += "Определяем значение Ам\r\n";
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Ам = Мr/Rb/b/h0/h0 = " + Strings.Format(qa0, "0.0####") + "\r\n";
        }
        // xi_R = hthy[4]/(1 + Rs/Es/hthy[2]), with Rs taken from Combo2 and Es from Module1.les,
        // as the report labels them.
        qsr = Conversion.Val(hthy[4].Text) / (1.0 + Conversion.Val(Combo2.Text) / Module1.les / Conversion.Val(hthy[2].Text));
        serr = "";
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text += "Граничная относительная высота сжатой зоны (формула 8.1)\r\n";
        }
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Er = " + Strings.Format(Conversion.Val(hthy[4].Text), "0.0000") + "/(1+Rs/Es/" + Strings.Format(Conversion.Val(hthy[2].Text), "0.0000") + ") = " + Strings.Format(qsr, "0.0####") + "\r\n";
        }
        // Command8 values 7, 8 and 9 scale xi_R by 0.85, 0.7 and 0.5; for example, 0.5 under value
        // 8 becomes 0.35. serr keeps the factor so that the note is printed only when one of them
        // applied.
        if (Conversion.Val(Command8.Text) == 7.0)
        {
            qsr *= 0.85;
            serr = "0.85";
        }
        if (Conversion.Val(Command8.Text) == 8.0)
        {
            qsr *= 0.7;
            serr = "0.7";
        }
        if (Conversion.Val(Command8.Text) == 9.0)
        {
            qsr *= 0.5;
            serr = "0.5";
        }
        if (Operators.CompareString(serr, "", false) != 0 && ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Согласно требований СП 14.13330.2014 п.6.7.2 с учетом поправочного коэффициента " + serr + " Er=" + Strings.Format(qsr, "0.0####") + s13;
        }
        // alpha_R = xi_R*(1 - xi_R/2). For example, xi_R = 0.5 gives 0.375.
        qar = qsr * (1.0 - 0.5 * qsr);
        if (ikonvnec == 0)
        {
            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Аr = Er*(1-0.5*Er) = " + Strings.Format(qar, "0.0####") + "\r\n";
        }
        // In report mode, alpha_m >= alpha_R ends the method here with qsvon = alpha_m/alpha_R. In
        // the other modes this test is skipped and the area search goes on.
        if (qa0 >= qar && ikonvnec == 0)
        {
            if (qar > 0.0)
            {
                qsvon = qa0 / qar;
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text += "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !\r\n";
            }
        }
        else
        {
            // When only tension bars count, a negative 1 - 2*alpha_m has no real square root. The
            // method then reports and returns with qsvon = 1 + |1 - 2*alpha_m|, which is always
            // above 1.
            if (!hkdj.Checked || Module1.ktra == 1)
            {
                if (1.0 - 2.0 * qa0 < 0.0)
                {
                    qsvon = 1.0 + Math.Abs(1.0 - 2.0 * qa0);
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Предельная работа сечения - 1-2*Am < 0, необходимо увеличение размеров сечения или класса бетона !\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        Text5.Text += "Предельная работа сечения - 1-2*Am < 0, необходимо увеличение размеров сечения или класса бетона !\r\n";
                    }
                    return;
                }
                // When ikonvnec is 2 (set by the loop below and kept in the field after return),
                // the existing qasvn is left as it is instead of being recomputed.
                if (ikonvnec != 2)
                {
                    // As1 = ((1 - sqrt(1 - 2*alpha_m))*Rb*b*h0 - N)/Rs converts the
                    // compressed-zone force minus N into steel area. The result is negative when N
                    // alone covers that force.
                    qasvn = ((1.0 - Math.Sqrt(1.0 - 2.0 * qa0)) * qrb * qb * qh0 - qdsvn) / Conversion.Val(Combo2.Text);
                }
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Определяем требуемую площадь Аs1,треб:\r\n";
                }
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Аs1,треб = ((1-корень(1-2*Ам))*Rb*b*h0-N)/Rs = " + Strings.Format(qasvn, "0.0#") + "см2\r\n";
                }
            }
            else
            {
                // Compression bars counted. alpha_n = N/(Rb*b*h0), alpha_m1 is Mr plus N*(h0 -
                // a')/2 made relative, and deltaRatio = a'/h0, with a' from Text1[25].
                alphaN = qdsvn / qrb / qb / qh0;
                double alphaM1 = (designMoment + qdsvn * (qh0 - Conversion.Val(Text1[25].Text)) / 2.0) / qrb / qb / qh0 / qh0;
                double deltaRatio = Conversion.Val(Text1[25].Text) / qh0;
                // xi1 is the mean of alpha_n and xi_R, limited to 1, and serves only to get the
                // trial alpha_s. For example, alpha_n = 0.8 and xi_R = 0.5 give 0.65.
                double xi1 = (alphaN + qsr) / 2.0;
                double xi1Limited = xi1;
                if (xi1 > 1.0)
                {
                    xi1Limited = 1.0;
                }
                double alphaS = (alphaM1 - xi1Limited * (1.0 - xi1Limited / 2.0)) / (1.0 - deltaRatio);
                // xiValue blends alpha_n and xi_R through alpha_s. It replaces alpha_n in the area
                // formula, and in x = xi*h0, when alpha_n exceeds xi_R.
                xiValue = (alphaN * (1.0 - qsr) + 2.0 * alphaS * qsr) / (1.0 - qsr + 2.0 * alphaS);
                if (ikonvnec == 0)
                {
                    bravozo.My.MyProject.Forms.Form3.R1.Text += "Относительная величина продольной силы:\r\n";
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Аn = N/Rb/b/h0 = " + Strings.Format(alphaN, "0.0###") + "\r\n";
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициент Аm1 = (Mr+N*(h0-a')/2)/Rb/b/h0/h0 = " + Strings.Format(alphaM1, "0.0###") + "\r\n";
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициент v = a'/h0 = " + Strings.Format(deltaRatio, "0.0###") + "\r\n";
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Коэффициент E1 = (An+Er)/2 = " + Strings.Format(xi1, "0.0###") + "\r\n";
                    if (xi1 > 1.0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "При E1 > 1 принимаем Е1 = 1\r\n";
                    }
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение Аss = (Am1-E1*(1-E1/2))/(1-v) = " + Strings.Format(alphaS, "0.0###") + "\r\n";
                    bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Значение E = (An*(1-Er)+2*Ass*Er)/(1-Er+2*Ass) = " + Strings.Format(xiValue, "0.0###") + "\r\n";
                }
                // alpha_n <= xi_R uses xi = alpha_n in As1 = Rb*b*h0*(alpha_m1 - xi*(1 -
                // xi/2))/Rs/(1 - deltaRatio). The other branch uses xiValue in the same formula.
                if (alphaN <= qsr)
                {
                    if (ikonvnec != 2)
                    {
                        qasvn = qrb * qb * qh0 * (alphaM1 - alphaN * (1.0 - alphaN / 2.0)) / Conversion.Val(Combo2.Text) / (1.0 - deltaRatio);
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "При An <= Er определяем требуемую площадь Аs1,треб:\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Аs1,треб = Rb*b*h0*(Am1-An*(1-An/2))/Rs/(1-v) = " + Strings.Format(qasvn, "0.0#") + "см2\r\n";
                    }
                }
                else
                {
                    if (ikonvnec != 2)
                    {
                        qasvn = qrb * qb * qh0 * (alphaM1 - xiValue * (1.0 - xiValue / 2.0)) / Conversion.Val(Combo2.Text) / (1.0 - deltaRatio);
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "При An > Er определяем требуемую площадь Аs1,треб:\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Аs1,треб = Rb*b*h0*(Am1-E*(1-E/2))/Rs/(1-v) = " + Strings.Format(qasvn, "0.0#") + "см2\r\n";
                    }
                }
            }
            // Report mode compares the required area with the supplied area. With ks77 != 1, or
            // with ks77 == 1 and ksvpl1 == -333, a shortfall increments kpapvn, sets krpvn and
            // returns without the strength check. Otherwise, with ks77 == 1, it reports the
            // diameter as insufficient with qsvon = qasvn/rebarArea.
            if (ikonvnec == 0)
            {
                if (qasvn > rebarArea && ks77 != 1)
                {
                    kpapvn++;
                    krpvn = 1;
                    return;
                }
                if (qasvn > rebarArea && ks77 == 1 && ksvpl1 == -333)
                {
                    kpapvn++;
                    krpvn = 1;
                    return;
                }
                if (qasvn > rebarArea && ks77 == 1)
                {
                    if (rebarArea > 0.0)
                    {
                        qsvon = qasvn / rebarArea;
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Заданный диаметр не проходит по расчету !\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        Text5.Text += "Заданный диаметр не проходит по расчету !\r\n";
                    }
                    return;
                }
                // When izgib == 1 and the supplied area suffices, a note is added whose wording
                // depends on ks77. It appears only if rebarArea is positive.
                if (izgib == 1)
                {
                    if (ks77 != 1 && rebarArea > 0.0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "As1,треб не превышает As,треб\r\n";
                    }
                    if (ks77 == 1 && rebarArea > 0.0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "As1,треб не превышает As,фак\r\n";
                    }
                }
            }
            // In report mode the body runs once. In the other modes it repeats, growing qasvn by
            // 5% per pass, until the capacity holds or 1.05*qasvn would exceed 4*qb. Starting from
            // 2 with qb = 40, that limit of 160 allows about 90 passes.
            while (true)
            {
                // Outside report mode, each pass tests the current trial qasvn rather than the
                // bars given by qrkn and qrdn.
                if (ikonvnec != 0)
                {
                    rebarArea = qasvn;
                }
                double zoneHeight;
                if (!hkdj.Checked || Module1.ktra == 1)
                {
                    if (ikonvnec == 0 && Module1.ktra == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Высота сжатой зоны (формула 8.12):\r\n";
                    }
                    if (ikonvnec == 0 && Module1.ktra == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Высота сжатой зоны (формула 6.10 СП 295.1325800.2017):\r\n";
                    }
                    // First estimate x = (N + Rs*As)/(Rb*b). If x/h0 exceeds xi_R, x is recomputed
                    // from the formula that includes xi_R in both numerator and denominator.
                    zoneHeight = (qdsvn + Conversion.Val(Combo2.Text) * rebarArea) / qrb / qb;
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "х = (N+Rs*As)/Rb/b = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "х = (N+Rs*As)/Rb/b = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        Text5.Text = Text5.Text + "Высота сжатой зоны х = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Проверяем условие Er < x/h0 = " + Strings.Format(zoneHeight / qh0, "0.0#") + "\r\n";
                    }
                    if (qsr < zoneHeight / qh0)
                    {
                        if (ikonvnec == 0 && Module1.ktra == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text += "Условие выполняется - корректируем значение х (формула 8.13)\r\n";
                        }
                        if (ikonvnec == 0 && Module1.ktra == 1)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text += "Условие выполняется - корректируем значение х (формула 6.11 СП 295.1325800.2017)\r\n";
                        }
                        zoneHeight = (qdsvn + Conversion.Val(Combo2.Text) * rebarArea * (1.0 + qsr) / (1.0 - qsr)) / (qrb * qb + 2.0 * Conversion.Val(Combo2.Text) * rebarArea / qh0 / (1.0 - qsr));
                        if (ikonvnec == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "х = (N+Rs*As*(1+Er)/(1-Er))/(Rb*b+2*Rs*As/h0/(1-Er)) = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                        }
                        if (ikonvnec == 0)
                        {
                            Text5.Text = Text5.Text + "Скорректированное х = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                        }
                    }
                    else if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Условие не выполняется - значение х не корректируем\r\n";
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Вычисляем проверку несущей способности сечения:\r\n";
                    }
                    // Capacity = Rb*b*x*(h0 - 0.5*x) - N/2*(h0 - a'). qsvon = Mr/capacity is
                    // updated only when the capacity is positive.
                    capacityMoment = qrb * qb * zoneHeight * (qh0 - 0.5 * zoneHeight) - qdsvn / 2.0 * (qh0 - Conversion.Val(Text1[25].Text));
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Mr <= Rb*b*x*(h0-0.5*x)-N/2*(h0-a') = " + Strings.Format(capacityMoment, "0.0#") + "кг*см\r\n";
                    }
                    if (capacityMoment > 0.0)
                    {
                        qsvon = designMoment / capacityMoment;
                    }
                }
                else
                {
                    if (alphaN <= qsr)
                    {
                        if (ikonvnec == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text += "При An <= Er определяем высоту сжатой зоны по формуле:\r\n";
                        }
                        // With compression bars counted, x is alpha_n*h0 or xiValue*h0, neither of
                        // which depends on the trial area. Between passes only the term Rs*As*(h0
                        // - a') in the capacity changes.
                        zoneHeight = alphaN * qh0;
                        if (ikonvnec == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "х = Ann*h0 = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                        }
                    }
                    else
                    {
                        if (ikonvnec == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text += "При An > Er определяем высоту сжатой зоны по формуле:\r\n";
                        }
                        zoneHeight = xiValue * qh0;
                        if (ikonvnec == 0)
                        {
                            bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "х = E*h0 = " + Strings.Format(zoneHeight, "0.0#") + "см\r\n";
                        }
                    }
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Вычисляем проверку несущей способности сечения:\r\n";
                    }
                    // Capacity adds Rs*As - N/2 times the lever arm h0 - a' to the concrete
                    // couple. The two report lines differ by ktra only in the printed formula.
                    capacityMoment = qrb * qb * zoneHeight * (qh0 - 0.5 * zoneHeight) + (Conversion.Val(Combo2.Text) * rebarArea - qdsvn / 2.0) * (qh0 - Conversion.Val(Text1[25].Text));
                    if (ikonvnec == 0 && Module1.ktra == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Mr <= Rb*b*x*(h0-0.5*x)+Rsc*As-N/2*(h0-a') = " + Strings.Format(capacityMoment, "0.0#") + "кг*см\r\n";
                    }
                    if (ikonvnec == 0 && Module1.ktra == 1)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text = bravozo.My.MyProject.Forms.Form3.R1.Text + "Mr <= Rb*b*x*(h0-0.5*x)-N/2*(h0-a') = " + Strings.Format(capacityMoment, "0.0#") + "кг*см\r\n";
                    }
                    if (capacityMoment > 0.0)
                    {
                        qsvon = designMoment / capacityMoment;
                    }
                }
                // Success restores qm to the input moment, clears kpapvn and returns. qsvon keeps
                // the last Mr/capacity ratio.
                if (designMoment <= capacityMoment)
                {
                    if (ikonvnec == 0)
                    {
                        bravozo.My.MyProject.Forms.Form3.R1.Text += "Условие выполняется - прочность сечения обеспечена\r\n";
                    }
                    qm = momentInput;
                    kpapvn = 0;
                    return;
                }
                // Report mode does not search; it goes straight to the failure report after the
                // loop.
                if (ikonvnec == 0)
                {
                    break;
                }
                // A negative required area is replaced by 0.001 so that the multiplicative 5%
                // growth can move it upward.
                if (qasvn < 0.0)
                {
                    qasvn = 0.001;
                }
                if (qasvn * 1.05 > qb * 4.0)
                {
                    break;
                }
                qasvn *= 1.05;
                // ikonvnec = 2 stays in the field after the call, and inside this loop it behaves
                // like mode 1. qm is reset, while Mr remains the value computed before the loop.
                ikonvnec = 2;
                qm = momentInput;
            }
            // A capacity of zero or below leaves no meaningful ratio, so qsvon is set to -1 as the
            // marker.
            if (capacityMoment <= 0.0)
            {
                qsvon = -1.0;
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Условие не выполняется - прочность нормального сечения не обеспечена!\r\n";
            }
            if (ikonvnec == 0)
            {
                Text5.Text += "Прочность нормального сечения не обеспечена!\r\n";
            }
            if (ikonvnec == 0)
            {
                bravozo.My.MyProject.Forms.Form3.R1.Text += "Требуется увеличение класса бетона или размеров сечения\r\n";
            }
            // When the program was started with any command-line text, Text3 receives the failure
            // label: the pile label when iarm_sva is nonzero, the sub-column label otherwise.
            if (Operators.CompareString(Interaction.Command(), "", false) != 0)
            {
                if (ikonvnec == 0 && Module1.iarm_sva == 0)
                {
                    Text3.Text = "Разрушение подколонника";
                }
                if (ikonvnec == 0 && Module1.iarm_sva != 0)
                {
                    Text3.Text = "Разрушение сваи";
                }
            }
        }
    }
}
