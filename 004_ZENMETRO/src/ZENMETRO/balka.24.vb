' Checks and selects the transverse reinforcement (stirrups) of a reinforced concrete section for
' shear. When kot is 1 it writes a step-by-step report to Form3.R1; it also writes a short summary
' to Text5, candidate bar counts and spacings to Text3 and Text4, and a utilisation ratio to
' Text8(2). The single routine first derives a longitudinal-force factor and checks the concrete
' strip between inclined sections. It then either picks diameter, count and spacing (selection) or
' takes them from the form (checking), and finally verifies the inclined section and the spacing
' limits. The stages pass results through form-level fields such as qsw1, qs, qfs, qras, qc and
' kchp, so their order matters; after a selection the original input texts are put back at the
' end.
Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the shear calculation only when efr is checked; otherwise control falls straight to the
    ''' code after label 306. Inputs come from form controls and shared fields (qb, qh, qh0, qrb,
    ''' qrbt, qrsw, q, qmax, qxop), with lengths in cm and forces in kg as the report strings show.
    ''' Any run-time error jumps to label 5673.
    ''' </summary>
    Private Sub pop() 'Расчет на поперечную силу

        ' In VB.NET, Double division by zero gives Infinity and Math.Sqrt of a negative number
        ' gives NaN without raising, so this handler catches conversion and overflow errors, such
        ' as CShort of an infinite spacing, rather than bad arithmetic.
        On Error GoTo 5673

        ' i2 and i3 bound the bar counts tried per diameter, i1 and k3 bound the spacing range in
        ' cm, and g1 indexes the diameters 1 to 4. j2 receives the adopted count and kchns the
        ' adopted spacing in cm.
        Dim i, ii, i1, i2, i3, rps, k1, j1, k2, j2 As Short
        Dim k3 As Short
        Dim dels As Double
        Dim fctext1 As String
        Dim fctext As String
        Dim spis2 As String = ""
        Dim srash5 As Double
        Dim asum As Double
        Dim g1, l1, kchns, ii1111 As Short
        ' srash7 carries the required, then the actual, stirrup intensity qsw in kg/cm through
        ' selection, and srash6 is qsw during verification. srash4 holds Mb and later Qsw, srash5
        ' holds Qb1, a limit on C and finally Qb, and srash8 keeps the larger utilisation ratio.
        Dim srash1, srash2, srash3, srash4, srash6, srash7, srash8, srash9, srash10, srash14 As Double
        ' qfn_c is the mean stress from the longitudinal force, qfn1r guards the strip-check
        ' divisor, qc1 is the C1 length and qc0 the crack projection C0.
        Dim qfn_c, qfn1r, qc0, qc1 As Double
        Dim Rab1 As String
        If efr.Checked Then


            If kot = 1 And spop = "" Then Form3.R1.Text = Form3.R1.Text + vbCrLf + vbCrLf + "***Расчет на поперечную силу***" + vbCrLf

            ' The factors default to 1, so a section without longitudinal force is unaffected.
            ' qfn1 scales the strip check, while qfn2 and qfn22 multiply Mb and the minimum qsw
            ' bound. sfn1 and sfn2 are only suffixes for the report formulas.
            qfn1 = 1
            sfn1 = ""
            qfn2 = 1
            qfn22 = 1
            sfn2 = ""
            ' The longitudinal force qdsvn counts only for the svaya command or when ivn is 1, and
            ' only while kcom is below 3. A zero force matches neither branch and leaves every
            ' factor at 1.
            If (Command() = "svaya" Or ivn = 1) And qdsvn <> 0 And kcom < 3 Then

                If qdsvn > 0 Then

                    If dfr.Checked Then  'двухрядная арматура
                        ' Area of both longitudinal rows as pi*d^2/4 times the bar count, with pi
                        ' taken as 3.1415. For example, 2 bars of 1.2 cm give 3.1415*1.44/4*2 =
                        ' 2.26 cm2. Without double-row reinforcement the steel is ignored.
                        asum = (3.1415 * qrdn ^ 2 / 4 * qrkn) + (3.1415 * qrdv ^ 2 / 4 * qrkv)
                    End If
                    If dfr.Checked = False Then asum = 0

                    If (kot = 1) Then Form3.R1.Text = Form3.R1.Text + "Площадь продольной арматуры As,t = " + VB6.Format(asum, "0.0#") + "см2" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение Gср:" + vbCrLf
                    ' Mean compressive stress over the transformed area b*h - As + As*Es/Eb, where
                    ' les is Es and Text20 is Eb. For N = 20000 kg on a 20x40 cm section without
                    ' steel it is 20000/800 = 25 kg/cm2.
                    qfn_c = qdsvn / (qb * qh - asum + (asum * les / Val(Text20.Text)))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Gср = N/(b*h-As,t+As,t*Es/Eb) = " + VB6.Format(qfn_c, "0.0#") + "кг/см2" + vbCrLf

                    ' The four stress bands against Rb (Text1(5)) are tested in turn, and the last
                    ' matching one wins. Their end points overlap but agree: at 0.75*Rb both give
                    ' 1.25, and at Rb both give 0. With Rb = 115 and a stress of 25, 25 <= 28.75,
                    ' so фn = 1 + 25/115 = 1.217. A stress at or above Rb sets фn to 0, which
                    ' makes the strip capacity zero.
                    If qfn_c >= 0 And qfn_c <= 0.25 * Val(Text1(5).Text) Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "При выполнении условия 0 <= Gср <= 0.25*Rb:" + vbCrLf
                        qfn1 = 1 + (qfn_c / Val(Text1(5).Text))
                        sfn1 = "*фn"
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение фn = 1+Gср/Rb = " + VB6.Format(qfn1, "0.0###") + vbCrLf
                    End If

                    If qfn_c > 0.25 * Val(Text1(5).Text) And qfn_c <= 0.75 * Val(Text1(5).Text) Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "При выполнении условия 0.25*Rb < Gср <= 0.75*Rb:" + vbCrLf
                        qfn1 = 1.25
                        sfn1 = "*фn"
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение фn = 1.25" + vbCrLf
                    End If

                    If qfn_c >= 0.75 * Val(Text1(5).Text) And qfn_c <= Val(Text1(5).Text) Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "При выполнении условия 0.75*Rb < Gср <= Rb:" + vbCrLf
                        qfn1 = 5 * (1 - qfn_c / Val(Text1(5).Text))
                        sfn1 = "*фn"
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение фn = 5*(1-Gср/Rb) = " + VB6.Format(qfn1, "0.0###") + vbCrLf
                    End If

                    If qfn_c >= Val(Text1(5).Text) Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "При выполнении условия Gср > Rb:" + vbCrLf
                        qfn1 = 0
                        sfn1 = "*фn"
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение фn = 0" + vbCrLf
                    End If

                    ' In compression the same factor also scales Mb and the minimum qsw bound
                    ' through qfn2, while qfn22 stays 1.
                    qfn2 = qfn1

                ElseIf qdsvn < 0 Then

                    If dfr.Checked Then  'двухрядная арматура
                        asum = (3.1415 * qrdn ^ 2 / 4 * qrkn) + (3.1415 * qrdv ^ 2 / 4 * qrkv)
                    End If
                    If dfr.Checked = False Then asum = 0

                    If (kot = 1) Then Form3.R1.Text = Form3.R1.Text + "Площадь продольной арматуры As,t = " + VB6.Format(asum, "0.0#") + "см2" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение Gср:" + vbCrLf
                    ' Under tension the magnitude of the mean stress is used, and only qfn22
                    ' changes. qfn1 and qfn2 stay 1, so the strip check is not reduced.
                    qfn_c = Math.Abs(qdsvn / (qb * qh - asum + (asum * les / Val(Text20.Text))))


                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Gср = |N|/(b*h-As,t+As,t*Es/Eb) = " + VB6.Format(qfn_c, "0.0#") + "кг/см2" + vbCrLf

                    ' фn = 1 - |stress|/(2*Rbt), with Rbt from Text1(6). For Rbt = 9 and a stress
                    ' of 6 it is 1 - 6/18 = 0.667; a stress of 18 or more drives it to zero or
                    ' below.
                    qfn22 = 1 - (Math.Abs(qfn_c) / 2 / Val(Text1(6).Text))

                    sfn2 = "*фn"

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение фn = 1-|Gср|/2/Rbt = " + VB6.Format(qfn22, "0.0###") + vbCrLf

                    If qfn22 < 0 And kot = 1 Then Form3.R1.Text = Form3.R1.Text + "При фn<0 принимаем фn=0" + vbCrLf

                    ' A non-positive factor becomes 1e-8 instead of 0, so Mb and the 0.25*Rbt*b
                    ' bound stay positive, though practically zero.
                    If qfn22 <= 0 Then qfn22 = 0.00000001

                End If

            End If

            ' konstr is cleared before qqqw is called, so only a value set during that call can
            ' send control straight to 307 below.
            konstr = 0

            qqqw()

            If ktr = 1 And Op6(0).Checked = True Then
                ' Text1(27) holds C and Q separated by a slash. The loop drops characters up to
                ' and including the first slash (setting j1 to k1 ends the loop), and Val reads Q
                ' from the rest; Val of the whole text stops at the slash and yields C. For
                ' "45/3200" this gives qc = 45 and qras = 3200. Text without a slash is consumed
                ' completely, so Q becomes 0 and the routine stops with the message below.
                fctext1 = Text1(27).Text

                k1 = Len(fctext1)

                For j1 = 1 To k1
                    If Strings.Left(fctext1, 1) <> "/" Then
                        fctext1 = Strings.Right(fctext1, Len(fctext1) - 1)
                    Else
                        fctext1 = Strings.Right(fctext1, Len(fctext1) - 1)
                        j1 = k1
                    End If
                Next j1

                qras = Val(fctext1)

                qc = Val(Text1(27).Text)

                If qras = 0 Then
                    MsgBox("Задано нулевое значение расчетной поперечной силы!", MsgBoxStyle.Critical, "Ошибка в исходных данных")
                    Exit Sub

                End If

            End If

            If konstr = 1 Then GoTo 307

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf + "[Расчет железобетонного сечения согласно требований СП63.13330.2012 п.8.1.32]" + vbCrLf + vbCrLf

            'Проверка прочности по полосе между двумя наклонными сечениями
            '--------------------------------------
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку по бетонной полосе между наклонными сечениями " + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "по формуле 8.55 Qh0<=0.3*Rb*b*h0" + sfn1 + vbCrLf

            ' Strip check of qxop against 0.3*Rb*b*h0*фn. With Rb = 115, b = 20, h0 = 36 and фn =
            ' 1 the capacity is 24840 kg. The ratio of qxop to this capacity goes into srash8 and
            ' is later compared with the inclined-section ratio.
            If qxop <= 0.3 * qrb * qb * qh0 * qfn1 Then

                Text5.Text = Text5.Text + vbCrLf + vbCrLf + "Проверка по бетонной полосе выполняется " + vbCrLf + vbCrLf
                If spis2 <> "" Then spis2 = spis2 + "Проверка по бетонной полосе выполняется " + vbCrLf

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется : Qh0<=0.3*Rb*b*h0" + sfn1 + "=" + VB6.Format(0.3 * qrb * qb * qh0 * qfn1, "0.00####") + "кг" + vbCrLf
                ' With фn = 0 the division would give Infinity, so 1e-8 is used as the factor and
                ' the ratio shown becomes a very large finite number.
                If qfn1 = 0 Then
                    qfn1r = 0.00000001
                Else
                    qfn1r = qfn1
                End If
                srash8 = qxop / (0.3 * qrb * qb * qh0 * qfn1r)
                Text8(2).Text = "Qа:" + VB6.Format(qxop / (0.3 * qrb * qb * qh0 * qfn1r), "0.00")
            Else
                ' OLE colour 255 is red. A failed strip check skips all stirrup work and continues
                ' at 307.
                Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(255)
                If qfn1 = 0 Then
                    qfn1r = 0.00000001
                Else
                    qfn1r = qfn1
                End If
                Text8(2).Text = "Qа:" + VB6.Format(qxop / (0.3 * qrb * qb * qh0 * qfn1r), "0.00")

                Text5.Text = Text5.Text + vbCrLf + vbCrLf + "Проверка по бетонной полосе не выполняется " + vbCrLf
                If spis2 <> "" Then spis2 = spis2 + "Проверка по бетонной полосе не выполняется " + vbCrLf

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется : Qh0>0.3*Rb*b*h0" + sfn1 + " =" + VB6.Format(0.3 * qrb * qb * qh0 * qfn1, "0.00####") + "кг" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                GoTo 307
            End If


            If konstr = 1 Then GoTo 307

            ' For the svaya command with kcom above 2, only the strip check is done.
            If konstr = 0 And Command() = "svaya" And kcom > 2 Then GoTo 307

            ' With kpod 1 and xxx2 checked, the routine stops after the strip check and marks
            ' Text5 red.
            If konstr = 0 And kpod = 1 And xxx2.Checked Then
                Text5.BackColor = System.Drawing.Color.Red
                Exit Sub
            End If


            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf

            If kot = 1 And efrf1.Checked Then Form3.R1.Text = Form3.R1.Text + "Проверка поперечного армирования" + vbCrLf

            If kot = 1 And efrf.Checked Then Form3.R1.Text = Form3.R1.Text + "Подбор поперечного армирования" + vbCrLf

            ' Command6_Click is raised as if the button were pressed, before the stirrup lists and
            ' spo1 to spo3 are cleared.
            Call Command6_Click(Command6, New System.EventArgs())

            Text3.Text = ""
            Text4.Text = ""
            Text6.Text = ""

            spo1 = "": spo2 = "": spo3 = ""

            ' In checking mode the whole selection block is skipped, and the work starts at label
            ' 3088 with the count and spacing already on the form.
            If efrf1.Checked = True Then GoTo 3088

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "[Подбор поперечного армирования согласно требований СП63.13330.2012 п.8.1.33]" + vbCrLf + vbCrLf

            For i = 0 To 15
                Option3(i).Checked = False
            Next i
            ' kchp = -1 marks that no diameter has been adopted yet. The selection loop sets it to
            ' the index of the Option3 button it checks.
            kchp = -1

            'Проверка максимального шага
            '--------------------------------------
            dels = qrbt * qb * qh0 * qh0 / qmax

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Определяем максимально допустимый шаг:" + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Swmax = Rbt*b*h0*h0/Qmax = " + VB6.Format(dels, "0.0##") + "см" + vbCrLf

            Text5.Text = Text5.Text + "Swmax=Rbt*b*h0*h0/Qmax=" + VB6.Format(dels, "0.0##") + "см" + vbCrLf

            ' dels is Swmax = Rbt*b*h0^2/Qmax, truncated to whole cm and then capped at 30 cm and
            ' at Fix(0.5*h0). For Rbt = 9, b = 20, h0 = 36 and Qmax = 5000 it is 46.66, truncated
            ' to 46, capped to 30 and then to 18 cm. The spacing loop counts down from this value
            ' in 1 cm steps.
            dels = Fix(dels)

            If dels > 30 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение Swmax больше 300мм - принимаем Swmax = 300мм" + vbCrLf
                Text5.Text = Text5.Text + "Принимаем Swmax=300мм" + vbCrLf
                dels = 30
            End If

            If dels > 0.5 * qh0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение Swmax больше 0.5*h0 - принимаем Swmax = " + VB6.Format(Fix(0.5 * qh0) * 10, "0") + "мм" + vbCrLf
                Text5.Text = Text5.Text + "Swmax больше 0.5*h0 - принимаем Swmax=" + VB6.Format(Fix(0.5 * qh0) * 10, "0") + "мм" + vbCrLf
                dels = Fix(0.5 * qh0)
            End If

            ' jhy holds the minimum spacing in mm, divided by 10 into cm. If even Swmax is below
            ' it, no spacing can be tried, and the routine stops with Text5 red.
            If dels < Val(jhy.Text) / 10 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение шага хомутов меньше заданного минимально допустимого" + vbCrLf
                Text5.Text = Text5.Text + "Значение шага хомутов меньше заданного минимально допустимого" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                Exit Sub
            End If

            ' shh holds a fixed spacing in mm, where 0 means any spacing. A fixed spacing larger
            ' than Swmax also stops the selection.
            If dels < Val(shh.Text) / 10 And Val(shh.Text) <> 0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Заданное значение шага хомутов Sw > Swmax" + vbCrLf
                Text5.Text = Text5.Text + "Заданное значение Sw>Swmax" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                Exit Sub
            End If

            'Дальнейший расчет

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем Swmax = " + VB6.Format(dels, "0.0") + "см" + vbCrLf
            Text5.Text = Text5.Text + "Принимаем Swmax=" + VB6.Format(dels, "0.0") + "см" + vbCrLf

            'Условие обеспечения прочности по наклонной полосе между наклонными сечениями
            '--------------------------------------
            If Op6(0).Checked = True And ktr = 1 Then

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем коэффициент А = С/h0 = " + VB6.Format(qc / qh0, "0.00###") + vbCrLf

                Text5.Text = Text5.Text + "Вычисляем коэффициент А=С/h0=" + VB6.Format(qc / qh0, "0.00###") + vbCrLf

                ' A is capped at 3, and A0 = min(A, 2). The bound 1.5*h0/C + 0.1875*A0 uses the
                ' given C directly. For C = 45 and h0 = 36: A = 1.25, A0 = 1.25 and the bound is
                ' 1.2 + 0.234 = 1.434.
                srash2 = qc / qh0

                If srash2 > 3 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как коэффициент А > 3 принимаем А = 3" + vbCrLf
                    Text5.Text = Text5.Text + "Принимаем А=3" + vbCrLf
                    srash2 = 3
                End If

                If srash2 > 2 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как коэффициент А > 2 принимаем А0 = 2" + vbCrLf
                    Text5.Text = Text5.Text + "Принимаем А0=2" + vbCrLf
                    srash3 = 2
                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как коэффициент А <= 2 принимаем А0 = A" + vbCrLf
                    Text5.Text = Text5.Text + "Принимаем А0=A" + vbCrLf
                    srash3 = srash2
                End If


                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие Q/(Rbt*b*h0) <= 1.5/A+0.1875*A0 = " + VB6.Format(1.5 * qh0 / qc + 0.1875 * srash3, "0.000") + vbCrLf

                Text5.Text = Text5.Text + "Расчетное значение Q=" + VB6.Format(qras, "0") + "кг" + vbCrLf


                ' Continuing the example with Q = 3200 and Rbt*b*h0 = 9*20*36 = 6480, the ratio is
                ' 0.494, which passes. Then qsw = 0.25*180*1.434/0.494 = 130.7 kg/cm.
                If qras / (qrbt * qb * qh0) <= 1.5 * qh0 / qc + 0.1875 * srash3 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется - вычисляем значение qsw:" + vbCrLf

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = 0.25*Rbt*b*(1.5/A+0.1875*A0)/(Q/(Rbt*b*h0)) = " + VB6.Format(0.25 * qrbt * qb * (1.5 * qh0 / qc + 0.1875 * srash3) / (qras / (qrbt * qb * qh0)), "0.0") + "кг/см" + vbCrLf

                    Text5.Text = Text5.Text + "Требуемое qsw=0.25*Rbt*b*(1.5/A+0.1875*A0)/(Q/(Rbt*b*h0))=" + VB6.Format(0.25 * qrbt * qb * (1.5 * qh0 / qc + 0.1875 * srash3) / (qras / (qrbt * qb * qh0)), "0.0") + "кг/см" + vbCrLf

                    srash7 = 0.25 * qrbt * qb * (1.5 * qh0 / qc + 0.1875 * srash3) / (qras / (qrbt * qb * qh0))

                    ' qsw1 is the form-level copy of the current qsw and is updated together with
                    ' srash7 at every assignment in this routine.
                    qsw1 = srash7

                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется - вычисляем значение qsw по формуле:" + vbCrLf

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = Rbt*b*(Q/Rbt/b/h0-1.5/A)/(0.75*A0) = " + VB6.Format(qrbt * qb * (qras / qrbt / qb / qh0 - 1.5 * qh0 / qc) / (0.75 * srash3), "0.0") + "кг/см" + vbCrLf

                    Text5.Text = Text5.Text + "Требуемое qsw=Rbt*b*(Q/Rbt/b/h0-1.5/A)/(0.75*A0)=" + VB6.Format(qrbt * qb * (qras / qrbt / qb / qh0 - 1.5 * qh0 / qc) / (0.75 * srash3), "0.0") + "кг/см" + vbCrLf

                    ' When the bound is exceeded, qsw grows with the excess of Q/(Rbt*b*h0) over
                    ' 1.5*h0/C, divided by 0.75*A0.
                    srash7 = qrbt * qb * (qras / qrbt / qb / qh0 - 1.5 * qh0 / qc) / (0.75 * srash3)

                    qsw1 = srash7

                End If
            Else
                ' Mb = 1.5*Rbt*b*h0^2 times both longitudinal-force factors. For Rbt = 9, b = 20
                ' and h0 = 36 it is 349920 kg*cm.
                srash4 = 1.5 * qrbt * qb * qh0 * qh0 * qfn2 * qfn22

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение Mb = 1.5*Rbt*b*h0*h0" + sfn1 + " = " + VB6.Format(srash4, "0.0") + "кг*см" + vbCrLf

                Text5.Text = Text5.Text + "Mb=1.5*Rbt*b*h0*h0" + sfn1 + "=" + VB6.Format(srash4, "0.0") + "кг*см" + vbCrLf

                ' Qb1 = 2*sqrt(Mb*q). With q = 10 kg/cm it is 2*sqrt(3499200) = 3741 kg.
                srash5 = 2 * Math.Sqrt(srash4 * q)

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение Qb1 = 2*корень(Mb*q) = " + VB6.Format(srash5, "0.0") + "кг" + vbCrLf

                Text5.Text = Text5.Text + "Qb1=2*корень(Mb*q)=" + VB6.Format(srash5, "0.0") + "кг" + vbCrLf


                ' The formula is chosen by comparing Qb1 with 2*Mb/h0 - Qmax. In the example
                ' 2*349920/36 - 5000 = 14440, so Qb1 = 3741 falls into the Else branch.
                If srash5 >= 2 * srash4 / qh0 - qmax Then

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как Qb1 >= 2*Mb/h0-Qmax = " + VB6.Format(2 * srash4 / qh0 - qmax, "0.0") + "кг, то" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "вычисляем значение qsw по формуле:" + vbCrLf

                    srash7 = (qmax * qmax - srash5 * srash5) / 3 / srash4

                    qsw1 = srash7

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = (Qmax*Qmax-Qb1*Qb1)/3/Mb = " + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

                    Text5.Text = Text5.Text + "Требуемое qsw=(Qmax*Qmax-Qb1*Qb1)/3/Mb=" + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как Qb1 < 2*Mb/h0-Qmax = " + VB6.Format(2 * srash4 / qh0 - qmax, "0.0") + "кг, то" + vbCrLf

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "вычисляем значение qsw:" + vbCrLf

                    ' Example: (5000 - 3741)/1.5/36 = 23.3 kg/cm.
                    srash7 = (qmax - srash5) / 1.5 / qh0

                    qsw1 = srash7

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = (Qmax-Qb1)/1.5/h0 = " + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

                    Text5.Text = Text5.Text + "Требуемое qsw=(Qmax-Qb1)/1.5/h0=" + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие Qb1 < Rbt*b*h0 = " + VB6.Format(qrbt * qb * qh0, "0.0") + "кг" + vbCrLf

                    If srash5 < qrbt * qb * qh0 Then

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется - пересчитываем значение qsw:" + vbCrLf

                        ' Because 3741 < 6480, qsw is recomputed as (5000 - 3240 - 1080)/54 = 12.6
                        ' kg/cm.
                        srash7 = (qmax - 0.5 * qrbt * qb * qh0 - 3 * qh0 * q) / 1.5 / qh0

                        qsw1 = srash7

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = (Qmax-0.5*Rbt*b*h0-3*h0*q)/1.5/h0 = " + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

                        Text5.Text = Text5.Text + "Условие Qb1<Rbt*b*h0 выполняется" + vbCrLf

                        Text5.Text = Text5.Text + "Пересчет требуемого qsw = (Qmax-0.5*Rbt*b*h0-3*h0*q)/1.5/h0 = " + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется - пересчет значение qsw не производим" + vbCrLf
                    End If
                End If
            End If
            ' rps is 0 on the first selection pass and 1 after qsw has been revised. On the second
            ' pass it sends control straight to 3077.
            rps = 0

4566:       srash7 = Math.Abs(srash7 * 1.1)

            ' At label 4566 the required qsw was raised by 10 percent and made positive, so a
            ' negative formula result still asks for stirrups. The second pass re-enters there
            ' with the revised qsw.
            qsw1 = srash7

            ' g1 walks the diameters 6, 8, 10 and 12 mm, with 5 mm possible for svaya. For each
            ' diameter the first fitting count and spacing is listed, and only the first fitting
            ' diameter is adopted. ii starts equal to g1 and grows when an entry is written, so ii
            ' = g1 at label 324 means nothing fitted.
            For g1 = 1 To 4
                ii = g1
                i3 = 0

                If Command() = "svaya" Then
                    ' And binds tighter than Or, so for svaya a diameter is skipped unless
                    ' TextBox39 names it: g1 = 1 needs 5 or 6, g1 = 2 needs 8, g1 = 3 needs 10 and
                    ' g1 = 4 needs 12.
                    If g1 = 1 And Val(TextBox39.Text) <> 5 And (g1 = 1 And Val(TextBox39.Text) <> 6) Or g1 = 2 And Val(TextBox39.Text) <> 8 Or g1 = 3 And Val(TextBox39.Text) <> 10 Or g1 = 4 And Val(TextBox39.Text) <> 12 Then
                        GoTo 324
                    End If
                End If


                ' The upper count i3 follows the smaller nonzero longitudinal bar count of the two
                ' rows and is doubled when rgh is checked. A nonzero kst3 fixes both limits;
                ' otherwise the lower limit is 2 when either row has more than one bar. An enabled
                ' kst4 caps the upper limit and also supplies it when it is 0.
                If qrkn <> 0 Then i3 = qrkn
                If qrkv < qrkn And qrkv <> 0 Then i3 = qrkv

                If rgh.Checked Then i3 = i3 * 2

                If Val(kst3.Text) <> 0 Then
                    i3 = Val(kst3.Text)
                    i2 = i3
                Else
                    i2 = 1
                    If qrkn > 1 Or qrkv > 1 Then i2 = 2
                End If

                If (i3 > Val(kst4.Text) And kst4.Enabled) Or (i3 = 0 And kst4.Enabled) Then
                    i3 = Val(kst4.Text)
                    If i2 > i3 Then i2 = i3
                End If

                For l1 = i2 To i3
                    ' Spacing runs from Swmax down to the jhy minimum in whole cm, and a fixed shh
                    ' makes both ends equal. CShort rounds half to even, so jhy = 75 mm gives 8 cm
                    ' and 65 mm gives 6 cm.
                    i1 = CShort(dels)
                    k3 = CShort(Val(jhy.Text) / 10)
                    If Val(shh.Text) <> 0 Then
                        i1 = CShort(Val(shh.Text) / 10)
                        k3 = i1
                    End If

                    For k2 = i1 To k3 Step -1
                        ' Required stirrup area is qsw*s/Rsw. For qsw = 13.9 kg/cm, s = 18 cm and
                        ' Rsw = 2850 kg/cm2 it is 0.088 cm2. A combination is rejected, and GoTo
                        ' 783 tries the next smaller spacing, when count times the single-bar area
                        ' is below that area times ktre1.
                        asum = (srash7 * k2 / qrsw)

                        If Command() = "svaya" Then
                            If iarm_sva = 0 Then
                                ' Single-bar areas are 0.283, 0.503, 0.785 and 1.131 cm2 for 6, 8,
                                ' 10 and 12 mm. For svaya with iarm_sva nonzero and TextBox39 = 5,
                                ' 0.196 cm2 is used for 5 mm.
                                If g1 = 1 And l1 * 0.283 < asum * Val(ktre1.Text) Then GoTo 783
                            Else
                                If g1 = 1 And Val(TextBox39.Text) = 5 And l1 * 0.196 < asum * Val(ktre1.Text) Then GoTo 783
                                If g1 = 1 And Val(TextBox39.Text) = 6 And l1 * 0.283 < asum * Val(ktre1.Text) Then GoTo 783
                            End If
                        Else
                            If g1 = 1 And l1 * 0.283 < asum * Val(ktre1.Text) Then GoTo 783
                        End If

                        If g1 = 2 And l1 * 0.503 < asum * Val(ktre1.Text) Then GoTo 783
                        If g1 = 3 And l1 * 0.785 < asum * Val(ktre1.Text) Then GoTo 783
                        If g1 = 4 And l1 * 1.131 < asum * Val(ktre1.Text) Then GoTo 783

                        ' A steel class in Combo4 whose text contains one of these ranges excludes
                        ' the diameters outside it. InStr must return more than 1, so the range
                        ' cannot start the text.
                        If InStr(1, Combo4.Text, "(A-III10-40)") > 1 And (g1 = 1 Or g1 = 2) Then GoTo 783
                        If InStr(1, Combo4.Text, "(A-III6-8)") > 1 And (g1 = 3 Or g1 = 4) Then GoTo 783


                        If Command() = "svaya" Then
                            ' From here asum is the provided area, count times bar area, which the
                            ' actual qsw below is based on. For svaya the count also goes to
                            ' kkolsva.
                            kkolsva = l1
                            If iarm_sva = 0 Then
                                If g1 = 1 Then asum = l1 * 0.283 'площадь стержней d 6
                            Else
                                If g1 = 1 And Val(TextBox39.Text) = 5 Then asum = l1 * 0.196
                                If g1 = 1 And Val(TextBox39.Text) = 6 Then asum = l1 * 0.283 'площадь стержней d 6
                            End If
                        Else
                            If g1 = 1 Then asum = l1 * 0.283 'площадь стержней d 6
                        End If
                        If g1 = 2 Then asum = l1 * 0.503 'площадь стержней d 8
                        If g1 = 3 Then asum = l1 * 0.785 'площадь стержней d 10
                        If g1 = 4 Then asum = l1 * 1.131 'площадь стержней d 12
                        If dsys4 <> 4 Or (dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2) Then
                            If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 26850
                        End If

                        ' Entries for 6 and 8 mm are followed by an extra empty line in Text3 and
                        ' Text4; those for 10 and 12 mm are not.
                        If g1 = 1 Or g1 = 2 Then
                            Text3.Text = Text3.Text + VB6.Format(l1, "0") + vbCrLf + vbCrLf
                            Text4.Text = Text4.Text + VB6.Format(k2 * 10, "0") + vbCrLf + vbCrLf

                            ii = ii + 1
                            ' Once a diameter has been adopted, later diameters are only listed:
                            ' after writing their entry, control jumps to 324 and the next
                            ' diameter.
                            If kchp <> -1 Then GoTo 324

                            If kchp = -1 Then
                                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем шаг хомутов Sw = " + VB6.Format(k2 * 10, "0") + "мм" + vbCrLf
                                ' kchns keeps the adopted spacing in cm; j2 and qrkp receive the
                                ' adopted count.
                                kchns = k2
                            End If
                            If g1 = 1 Then
                                If kot = 1 And Val(TextBox39.Text) = 6 Then Form3.R1.Text = Form3.R1.Text + "Стержни диаметром 6мм в количестве " + VB6.Format(l1, "0") + "шт." + vbCrLf
                                If kot = 1 And Val(TextBox39.Text) = 5 Then Form3.R1.Text = Form3.R1.Text + "Стержни диаметром 5мм в количестве " + VB6.Format(l1, "0") + "шт." + vbCrLf

                                j2 = l1

                                qrkp = l1
                            End If
                            If g1 = 2 Then
                                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Стержни диаметром 8мм в количестве " + VB6.Format(l1, "0") + "шт." + vbCrLf
                                j2 = l1
                                qrkp = l1
                            End If
                            ' For the adopted combination the actual qsw = Rsw*Asw/Sw replaces the
                            ' required value. One 6 mm bar at 18 cm with Rsw = 2850 gives
                            ' 2850*0.283/18 = 44.8 kg/cm. For svaya it is also stored in
                            ' qsfactqsw1 or qsfactqsw2 according to kcom.
                            If kchp = -1 Then
                                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Фактическая площадь Asw = " + VB6.Format(asum, "0.000") + "см2" + vbCrLf

                                srash7 = qrsw * asum / k2
                                qsw1 = srash7

                                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Фактическая интенсивность хомутов (формула 8.59) qsw = Rsw*Asw/Sw = " + VB6.Format(srash7, "0.00") + "кг/см" + vbCrLf

                                Text5.Text = Text5.Text + "Фактическая интенсивность хомутов qsw=Rsw*Asw/Sw=" + VB6.Format(srash7, "0.00") + "кг/см" + vbCrLf

                                If Command() = "svaya" Then
                                    If kcom = 1 Then qsfactqsw1 = srash7
                                    If kcom = 2 Then qsfactqsw2 = srash7
                                End If

                            End If

                            ' kop3 is 1 while Option3 is checked from code, then reset to 0. kchp
                            ' becomes 0 for 6 mm or 2 for 8 mm, the index of the button checked.
                            kop3 = 1

                            If g1 = 1 Then
                                kchp = 0
                                Option3(0).Checked = True
                            End If

                            If g1 = 2 And kchp = -1 Then
                                kchp = 2
                                Option3(2).Checked = True
                            End If

                            kop3 = 0

                            GoTo 324
                        End If
                        If (dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5) Then
                            If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 3077
                        End If

                        Text3.Text = Text3.Text + VB6.Format(l1, "0") + vbCrLf
                        Text4.Text = Text4.Text + VB6.Format(k2 * 10, "0") + vbCrLf

                        ii = ii + 1
                        If kchp <> -1 Then GoTo 324


                        If kchp = -1 Then
                            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем шаг хомутов Sw = " + VB6.Format(k2 * 10, "0") + "мм" + vbCrLf
                            kchns = k2
                        End If

                        If g1 = 3 Then
                            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Стержни диаметром 10мм в количестве " + VB6.Format(l1, "0") + "шт." + vbCrLf
                            j2 = l1
                            qrkp = l1
                        End If

                        If g1 = 4 Then
                            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Стержни диаметром 12мм в количестве " + VB6.Format(l1, "0") + "шт." + vbCrLf
                            j2 = l1
                            qrkp = l1
                        End If

                        If kchp = -1 Then
                            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Фактическая площадь Asw = " + VB6.Format(asum, "0.000") + "см2" + vbCrLf

                            srash7 = qrsw * asum / k2
                            qsw1 = srash7

                            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Фактическая интенсивность хомутов (формула 8.59) qsw = Rsw*Asw/Sw = " + VB6.Format(srash7, "0.00") + "кг/см" + vbCrLf

                            Text5.Text = Text5.Text + "Фактическая интенсивность хомутов qsw=Rsw*Asw/Sw=" + VB6.Format(srash7, "0.00") + "кг/см" + vbCrLf

                            If Command() = "svaya" Then
                                If kcom = 1 Then qsfactqsw1 = srash7
                                If kcom = 2 Then qsfactqsw2 = srash7
                            End If

                        End If

                        kop3 = 1

                        ' kchp becomes 4 for 10 mm or 5 for 12 mm, again the index of the button
                        ' checked.
                        If g1 = 3 And kchp = -1 Then
                            kchp = 4
                            Option3(4).Checked = True
                        End If

                        If g1 = 4 And kchp = -1 Then
                            kchp = 5
                            Option3(5).Checked = True
                        End If

                        kop3 = 0

                        GoTo 324
783:
                    Next k2
                Next l1
324:
                ' A diameter with no fitting combination gets a 0 count and an empty spacing entry
                ' of the same line height.
                If ii = g1 Then
                    If g1 = 1 Or g1 = 2 Then
                        Text3.Text = Text3.Text + "0" + vbCrLf + vbCrLf
                        Text4.Text = Text4.Text + vbCrLf + vbCrLf
                    Else
                        Text3.Text = Text3.Text + "0" + vbCrLf
                        Text4.Text = Text4.Text + vbCrLf
                    End If
                End If
            Next g1

            ' No combination of any diameter fits, so the selection fails, Text5 turns red and
            ' control goes to 307.
            If kchp = -1 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Не удалось подобрать поперечную арматуру" + vbCrLf
                Text5.Text = Text5.Text + "Не удалось подобрать поперечную арматуру" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                GoTo 307
            End If

            'Условие qsw не менее 0.25*Rbt*b

            If rps = 1 Then GoTo 3077

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие qsw >= 0.25*Rbt*b" + sfn1 + " = " + VB6.Format(0.25 * qrbt * qb * qfn2 * qfn22, "0.0") + "кг/см" + vbCrLf

            ' After the first pass the actual qsw must reach 0.25*Rbt*b times the factors. With
            ' Rbt = 9 and b = 20 that is 45 kg/cm, so 44.8 fails and the required qsw is revised.
            ' On the second pass the check is skipped and control goes to 3077, so there are at
            ' most two passes.
            If srash7 >= 0.25 * qrbt * qb * qfn2 * qfn22 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется - пересчет значение qsw не производим" + vbCrLf
                Text5.Text = Text5.Text + "Условие qsw>=0.25*Rbt*b" + sfn1 + " выполняется" + vbCrLf
                GoTo 3077
            End If

            rps = 1

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется - пересчет значение qsw производим по формуле:" + vbCrLf
            Text5.Text = Text5.Text + "Условие qsw>=0.25*Rbt*b" + sfn1 + " не выполняется" + vbCrLf
            ' Revised qsw = a - sqrt(a^2 - c^2), with a = (Qmax/h0 + 8q)/1.5 and c =
            ' Qmax/(1.5*h0). For Qmax = 5000, h0 = 36 and q = 10: a = 145.9, c = 92.6 and qsw =
            ' 145.9 - 112.8 = 33.1 kg/cm.
            srash7 = (qmax / qh0 + 8 * q) / 1.5 - Math.Sqrt(((qmax / qh0 + 8 * q) / 1.5) ^ 2 - (qmax / 1.5 / qh0) ^ 2)
            qsw1 = srash7
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = (Qmax/qh0+8*q)/1.5-корень(((Qmax/h0+8*q)/1.5)^2-(Qmax/1.5/h0)^2)" + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = " + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

            Text5.Text = Text5.Text + "qsw=(Qmax/qh0+8*q)/1.5-корень(((Qmax/h0+8*q)/1.5)^2-(Qmax/1.5/h0)^2)" + vbCrLf
            Text5.Text = Text5.Text + "qsw=" + VB6.Format(srash7, "0.0") + "кг/см" + vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку qsw >= (Qmax/qh0-3*q)/3.5 = " + VB6.Format((qmax / qh0 - 3 * q) / 3.5, "0.0") + "кг/см" + vbCrLf


            ' The revised qsw may not fall below (Qmax/h0 - 3q)/3.5, here (138.9 - 30)/3.5 = 31.1,
            ' so 33.1 is kept. In both branches the lists are cleared, kchp is reset to -1 and the
            ' selection reruns from 4566, where the value is again raised by 10 percent.
            If srash7 < (qmax / qh0 - 3 * q) / 3.5 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как проверка не выполняется, " + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем qsw = (Qmax/qh0-3*q)/3.5 = " + VB6.Format((qmax / qh0 - 3 * q) / 3.5, "0.0") + "кг/см, то" + vbCrLf

                Text5.Text = Text5.Text + "Так как qsw<(Qmax/qh0-3*q)/3.5=" + VB6.Format((qmax / qh0 - 3 * q) / 3.5, "0.0") + "кг/см, то" + vbCrLf
                Text5.Text = Text5.Text + "Принимаем qsw=(Qmax/qh0-3*q)/3.5=" + VB6.Format((qmax / qh0 - 3 * q) / 3.5, "0.0") + "кг/см, то" + vbCrLf
                srash7 = (qmax / qh0 - 3 * q) / 3.5
                qsw1 = srash7
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Производим повторный пересчет хомутов" + vbCrLf
                Text5.Text = Text5.Text + "Производим повторный пересчет хомутов" + vbCrLf


                rps = 1
                Text3.Text = ""
                Text4.Text = ""
                kchp = -1

                GoTo 4566
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется" + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Производим повторный пересчет хомутов" + vbCrLf
                Text5.Text = Text5.Text + "Производим повторный пересчет хомутов" + vbCrLf

                rps = 1
                Text3.Text = ""
                Text4.Text = ""
                kchp = -1

                GoTo 4566
            End If

3077:       spis2 = Text5.Text
            ' spis2 now holds the selection summary, and being non-empty it marks that the
            ' verification below follows a selection. The kst3 and shh texts are saved in fctext
            ' and Rab1 so they can be put back at 307.
            fctext = kst3.Text
            Rab1 = shh.Text

            ' efrf1_Click is raised as if checking mode were chosen. The adopted spacing (mm in
            ' shh, cm in Text1(12)) and count (kst3, Text1(21)) are then written, so the
            ' verification reads them like user input.
            Call efrf1_Click(efrf1, New System.EventArgs())

            shh.Text = VB6.Format(kchns * 10, "0") + " - Шаг хомутов, мм (0-произвольно)"
            Text1(12).Text = VB6.Format(kchns, "0")


            kst3.Text = VB6.Format(j2, "0") + " - Количество стержней (0-произвольно)"
            Text1(21).Text = VB6.Format(j2, "0")

            ' Option3_CheckedChanged is raised for the adopted diameter. qs and qfs are then read
            ' from Text1(12) and Text1(14) as the spacing and stirrup area for verification. For
            ' svaya with 5 mm bars the area is set to 0.196 per bar.
            Call Option3_CheckedChanged(Option3(kchp), New System.EventArgs())

            qs = Val(Text1(12).Text)
            qfs = Val(Text1(14).Text)

            If Command() = "svaya" And Val(TextBox39.Text) = 5 Then qfs = 0.196 * j2

3088:
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "[Проверка поперечного армирования согласно требований СП63.13330.2012 п.8.1.33]" + vbCrLf + vbCrLf

            If efrf1.Checked = True Then
                ' In pure checking mode qrkp takes the count from kst3, capped by kst4.
                qrkp = Val(kst3.Text)
                If qrkp > Val(kst4.Text) Then qrkp = Val(kst4.Text)
            End If

            'Проверка поперечного армирования на участке qh<c<3h
            '--------------------------------------

            If spis2 <> "" Then GoTo 26850


            ' After a selection, control has already jumped past this to 26850, which keeps the
            ' lists of alternatives. Otherwise the lists are cleared and padded with k1 empty
            ' lines according to kchp.
            Text3.Text = ""
            Text4.Text = ""

            If kchp = 5 Then k1 = 5
            If kchp = 4 Then k1 = 4
            If kchp = 2 Then k1 = 2
            If kchp = 0 Then k1 = 0

            For i = 1 To k1
                Text3.Text = Text3.Text + vbCrLf
                Text4.Text = Text4.Text + vbCrLf
            Next i

26850:
            ' When ssoob begins with "Плита" and qx equals 1, the inclined-section verification is
            ' skipped and control goes to 306.
            If Strings.Left(ssoob, 5) = "Плита" And qx = 1 Then GoTo 306

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Определяем усилие в хомутах qsw на единицу длины по формуле 8.59" + vbCrLf

            ' qsw = Rsw*Asw/Sw from qfs and qs. qs must be nonzero, or the value becomes Infinity.
            srash6 = qrsw * qfs / qs

            qsw1 = srash6


            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "qsw = Rsw*Asw/Sw = " + VB6.Format(srash6, "0.0#####") + "кг/см" + vbCrLf

            Text5.Text = Text5.Text + "qsw=" + VB6.Format(srash6, "0.0#####") + "кг/см" + vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку условия qsw >= 0.25*Rbt*b" + sfn1 + vbCrLf

            ' Stirrups count fully when qsw >= 0.25*Rbt*b times the factors, giving Mb =
            ' 1.5*Rbt*b*h0^2. Otherwise Mb = 6*h0^2*qsw. With qsw = 44.8 against the bound 45, Mb
            ' = 6*1296*44.8 = 348365 kg*cm.
            If srash6 >= 0.25 * qrbt * qb * qfn2 * qfn22 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется qsw >= 0.25*Rbt*b" + sfn1 + " = " + VB6.Format(0.25 * qrbt * qb * qfn2 * qfn22, "0.0#####") + "кг/см" + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Хомуты в расчете учитываем полностью" + vbCrLf
                Text5.Text = Text5.Text + "qsw>=0.25*Rbt*b" + sfn1 + "=" + VB6.Format(0.25 * qrbt * qb * qfn2 * qfn22, "0.0#####") + "кг/см" + vbCrLf
                Text5.Text = Text5.Text + "Хомуты в расчете учитываем полностью" + vbCrLf

                srash4 = 1.5 * qrbt * qb * qh0 * qh0 * qfn2 * qfn22

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем Мb = 1.5*Rbt*b*h0*h0" + sfn1 + " = " + VB6.Format(srash4, "0.0#####") + "кг*см" + vbCrLf
                Text5.Text = Text5.Text + "Мb=1.5*Rbt*b*h0*h0" + sfn1 + "=" + VB6.Format(srash4, "0.0#####") + "кг*см" + vbCrLf

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется qsw < 0.25*Rbt*b" + sfn1 + " = " + VB6.Format(0.25 * qrbt * qb * qfn2 * qfn22, "0.0#####") + "кг/см" + vbCrLf

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Хомуты в расчете учитываем частично" + vbCrLf

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем значение Мb = 6*h0*h0*qsw = " + VB6.Format(6 * qh0 * qh0 * srash6, "0.0#####") + "кг*см" + vbCrLf
                Text5.Text = Text5.Text + "qsw<0.25*Rbt*b=" + VB6.Format(0.25 * qrbt * qb, "0.0#####") + "кг/см" + vbCrLf
                Text5.Text = Text5.Text + "Хомуты в расчете учитываем частично" + vbCrLf
                Text5.Text = Text5.Text + "Мb=6*h0*h0*qsw=" + VB6.Format(6 * qh0 * qh0 * srash6, "0.0#####") + "кг*см" + vbCrLf

                srash4 = 6 * qh0 * qh0 * srash6
            End If

            If (qh > 30 Or qb > 30) And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) Then
                If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 26850
            End If

            ' ktr 1 takes Qmax from Text1(16) and, with Op6(0), C and Q from Text1(27). Other ktr
            ' values derive Qmax and Q from the load scheme krs.
            If ktr = 1 Then
                If Op6(0).Checked = True Then
                    qc = Val(Text1(27).Text)
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Задаем значение С = " + VB6.Format(qc, "0.0") + "см" + vbCrLf

                    Text5.Text = Text5.Text + "Заданное значение С=" + VB6.Format(qc, "0.0") + "см" + vbCrLf

                    ' The given C is limited to 3*h0 when eii is checked. The 0.001 tolerance
                    ' leaves a C within 0.001 cm of 3*h0 unchanged.
                    If qc > 3 * qh0 + 0.001 And eii.Checked = True Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С > 3*h0 принимаем С = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                        Text5.Text = Text5.Text + "Так как С>3*h0 принимаем С=3*h0=" + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                        qc = 3 * qh0

                        If (kpod <> 1 And kfw <> 17925) Then MsgBox("Внимание значение С было уменьшено до 3*h0 - проверьте правильность заданного значения Q1", MsgBoxStyle.Information, "Расчет поперечного армирования")


                    End If


                    ' C1 = sqrt(Mb/(0.75*qsw)). With Mb = 348365 and qsw = 44.8 it is sqrt(10368)
                    ' = 101.8 cm. In the cases tested below it is limited to 3*h0, halved to L/2
                    ' when it reaches the span L, or raised to h0.
                    qc1 = Math.Sqrt(srash4 / 0.75 / srash6)
                    If qcmb1 = 0 And kfw = 17925 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение С1 = корень(Мb/0.75/qsw) = " + VB6.Format(qc1, "0.0") + "см" + vbCrLf

                        Text5.Text = Text5.Text + "Вычисляем значение С1=корень(Мb/0.75/qsw)=" + VB6.Format(qc1, "0.0") + "см" + vbCrLf

                    End If


                    If qc1 > 3 * qh0 And eii.Checked = True And kfw = 17925 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С1 > 3*h0 принимаем С1 = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf

                        Text5.Text = Text5.Text + "Так как С1>3*h0 принимаем С1=3*h0=" + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf

                        qc1 = 3 * qh0
                    End If

                    If qc1 >= Val(Text1(2).Text) * 100 And kfw = 17925 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С1 >= L принимаем С1 = L/2 = " + VB6.Format(Val(Text1(2).Text) * 100 / 2, "0.0") + "см" + vbCrLf
                        Text5.Text = Text5.Text + "Так как С1 >= L принимаем С1 = L/2 = " + VB6.Format(Val(Text1(2).Text) * 100 / 2, "0.0") + "см" + vbCrLf
                        qc1 = Val(Text1(2).Text) * 100 / 2
                    End If

                    If (qh > 30 Or qb > 30) And (dsysss <> Val(sys999) And dsysss + 1 <> Val(sys999) And dsysss - 1 <> Val(sys999)) Then
                        If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 384
                    End If

                    If (qh > 30 Or qb > 30) And (dsyss <> Val(sys999) And dsysss + 1 <> Val(sys99) And dsysss - 1 <> Val(sys999)) Then
                        If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 384
                    End If

                    If (qc1 < qh0) And (kfw = 17925) And (qc1 < qpri3) And (qcmb1 = 0) Then

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С1 < h0 и меньше прявязки до ближайшей силы, то принимаем С1 = h0 = " + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчет на значение С1 смотрите ниже по тексту" + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                        Text5.Text = Text5.Text + "Так как С1<h0 и меньше прявязки до ближайшей силы, принимаем С1=h0=" + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                        Text5.Text = Text5.Text + "Расчет на значение С1 смотрите ниже по тексту" + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                        qc1 = qh0
                        qcmb1 = qc1

                    End If

                    ' qcmb1 records the first C1. While it is nonzero, the C1 report lines and the
                    ' h0 substitution are not repeated; it is cleared after the risq call below.
                    If qcmb1 = 0 Then qcmb1 = qc1

                    ' Q is read again from the text after the slash in Text1(27), and the
                    ' load-based C and Q are bypassed by the jump to 3333.
                    fctext1 = Text1(27).Text
                    k1 = Len(fctext1)

                    For j1 = 1 To k1
                        If Strings.Left(fctext1, 1) <> "/" Then
                            fctext1 = Strings.Right(fctext1, Len(fctext1) - 1)
                        Else
                            fctext1 = Strings.Right(fctext1, Len(fctext1) - 1)
                            j1 = k1
                        End If
                    Next j1

                    qras = Val(fctext1)

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в нормальном сечении, проходящем на расстоянии С от опоры Q = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf

                    Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf

                    GoTo 3333

                End If


                ' C = sqrt(Mb/q). It is recomputed as sqrt(Mb/(0.75*qsw + q)) when C is below
                ' 2*h0/(1 - 0.5*qsw/(Rbt*b)) or qsw/(Rbt*b) exceeds 2; otherwise the jump to 8431
                ' keeps it. When qsw exceeds 2*Rbt*b the limit turns negative, so the second test
                ' catches that case. Example: Mb = 348365 and q = 10 give C = 186.6 against a
                ' limit of 82.2, and the ratio 0.25 is not above 2. So C stays 186.6 and is cut to
                ' 3*h0 = 108 when eii is checked.
                qc = Math.Sqrt(srash4 / q)


                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение С = корень(Мb/q) = " + VB6.Format(qc, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Вычисляем значение С=корень(Мb/q)=" + VB6.Format(qc, "0.0") + "см" + vbCrLf

                srash5 = 2 * qh0 / (1 - 0.5 * srash6 / qrbt / qb)
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие С < 2*h0/(1-0.5*qsw/Rbt/b) = " + VB6.Format(srash5, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Проверяем условие С<2*h0/(1-0.5*qsw/Rbt/b)" + vbCrLf

                If qc < srash5 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется. Вычисляем С по формуле С = корень(Mb/(0.75*qsw+q))" + vbCrLf
                    Text5.Text = Text5.Text + "Условие выполняется" + vbCrLf

                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется." + vbCrLf
                    Text5.Text = Text5.Text + "Условие не выполняется" + vbCrLf

                    srash5 = srash6 / qrbt / qb
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие 2 < qsw/Rbt/b = " + VB6.Format(srash5, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "Проверяем условие 2<qsw/Rbt/b" + vbCrLf
                    If 2 < srash5 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется. Вычисляем С по формуле С = корень(Mb/(0.75*qsw+q))" + vbCrLf
                        Text5.Text = Text5.Text + "Условие выполняется" + vbCrLf
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется." + vbCrLf
                        Text5.Text = Text5.Text + "Условие не выполняется" + vbCrLf
                        GoTo 8431
                    End If

                End If


384:            qc = Math.Sqrt(srash4 / (0.75 * srash6 + q))
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "С = " + VB6.Format(qc, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "С=" + VB6.Format(qc, "0.0") + "см" + vbCrLf


8431:           If qc > 3 * qh0 And eii.Checked = True Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С >3*h0, принимаем C = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "Так как С>3*h0, принимаем C=3*h0=" + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                    qc = 3 * qh0
                End If


                ' irq 0 takes Q = Qmax - q*C with Qmax from Text1(16). For irq 1 or 2, the section
                ' at distance C from the left or right support (qtrans in m) is passed to risq
                ' with iqtrans set to 1. The magnitude of qtrans1 times 1000 becomes Q, and
                ' qtrans, iqtrans and qcmb1 are reset afterwards.
                If irq = 0 Then
                    qras = Val(Text1(16).Text) - q * qc
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = Qmax-q*C = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                Else
                    If irq = 1 Then qtrans = qc / 100
                    If irq = 2 Then qtrans = Val(Text1(2).Text) - qc / 100
                    iqtrans = 1
                    Call risq()
                    iqtrans = 0
                    qtrans = 0
                    qcmb1 = 0
                    qras = Math.Abs(qtrans1 * 1000)
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                End If

                Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf
3333:

            Else

                srash10 = 0

                ' For scheme krs 4 with q below q55, the two end intensities are averaged before C
                ' is found.
                If krs = 4 And q < q55 Then
                    q = (q + q55) / 2
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем среднее значение q" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "q = (q1+q2)/2 = " + VB6.Format(q * 100, "0.0") + "кг/м" + vbCrLf
                    Text5.Text = Text5.Text + "Среднее значение q=(q1+q2)/2=" + VB6.Format(q * 100, "0.0") + "кг/м" + vbCrLf
                End If

437:            qc = Math.Sqrt(srash4 / q)


                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение С = корень(Мb/q) = " + VB6.Format(qc, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Вычисляем значение С=корень(Мb/q)=" + VB6.Format(qc, "0.0") + "см" + vbCrLf

                srash5 = 2 * qh0 / (1 - 0.5 * srash6 / qrbt / qb)
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие С < 2*h0/(1-0.5*qsw/Rbt/b) = " + VB6.Format(srash5, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Проверяем условие С<2*h0/(1-0.5*qsw/Rbt/b)" + vbCrLf

                If qc < srash5 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется. Вычисляем С по формуле С = корень(Mb/(0.75*qsw+q))" + vbCrLf
                    Text5.Text = Text5.Text + "Условие выполняется" + vbCrLf

                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется." + vbCrLf
                    Text5.Text = Text5.Text + "Условие не выполняется" + vbCrLf

                    srash5 = srash6 / qrbt / qb
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем условие 2 < qsw/Rbt/b = " + VB6.Format(srash5, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "Проверяем условие 2<qsw/Rbt/b" + vbCrLf
                    If 2 < srash5 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие выполняется. Вычисляем С по формуле С = корень(Mb/(0.75*qsw+q))" + vbCrLf
                        Text5.Text = Text5.Text + "Условие выполняется" + vbCrLf
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие не выполняется." + vbCrLf
                        Text5.Text = Text5.Text + "Условие не выполняется" + vbCrLf
                        GoTo 8345
                    End If

                End If

3844:           qc = Math.Sqrt(srash4 / (0.75 * srash6 + q))
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "С=" + VB6.Format(qc, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "С=" + VB6.Format(qc, "0.0") + "см" + vbCrLf

8345:
                If qc > 3 * qh0 And eii.Checked = True Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С > 3*h0, принимаем C = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "Так как С>3*h0, принимаем C=3*h0=" + VB6.Format(3 * qh0, "0.0") + "см" + vbCrLf
                    qc = 3 * qh0
                End If

                ' Limits on C by scheme: 3*h0 when eii is checked, L/2 for krs 0 and 2, and
                ' 0.625*L for krs 1. For krs above 2, a C beyond L is replaced by h0. L is
                ' Text1(2) times 100.
                If qc > Val(Text1(2).Text) * 100 / 2 And (krs = 2 Or krs = 0) Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С > L/2, принимаем C = L/2 = " + VB6.Format(Val(Text1(2).Text) * 100 / 2, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "принимаем C=L/2=" + VB6.Format(Val(Text1(2).Text) * 100 / 2, "0.0") + "см" + vbCrLf
                    qc = Val(Text1(2).Text) * 100 / 2
                End If

                If qc > Val(Text1(2).Text) * 100 * 0.625 And krs = 1 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Так как С > L*0.625, принимаем C = L*0.625 = " + VB6.Format(Val(Text1(2).Text) * 100 * 0.625, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "принимаем C=L*0.625=" + VB6.Format(Val(Text1(2).Text) * 100 * 0.625, "0.0") + "см" + vbCrLf
                    qc = Val(Text1(2).Text) * 100 * 0.625
                End If

                If qc > Val(Text1(2).Text) * 100 And krs > 2 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Значение С превысило длину балки ! Принимаем С = h0 = " + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                    Text5.Text = Text5.Text + "Принимаем С=h0=" + VB6.Format(qh0, "0.0") + "см" + vbCrLf
                    qc = qh0
                End If

                ' On the first pass of scheme krs 4, q at distance C is interpolated from q11
                ' toward q55 along ql, which is in m here. The mean of q11 and that value becomes
                ' q, and C is computed again from 437; srash10 = 1 prevents a third round.
                ' Example: q11 = 10, q55 = 20, ql = 6 and C = 108 give q2' = 1.08*10/6 + 10 = 11.8
                ' and q = 10.9.
                If krs = 4 And srash10 = 0 Then


                    srash14 = qc / 100 * (q55 - q11) / ql + q11

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение q2' c привязкой С от опоры" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "q2' = C*(q1-q2)/L+q = " + VB6.Format(srash14 * 100, "0.0") + "кг/м" + vbCrLf

                    Text5.Text = Text5.Text + "q c привязкой С от опоры " + VB6.Format(srash14 * 100, "0.0") + "кг/м" + vbCrLf

                    q = (q11 + srash14) / 2

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем среднее значение q на участке С" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "q = (q1+q2')/2 = " + VB6.Format(q * 100, "0.0") + "кг/м" + vbCrLf

                    Text5.Text = Text5.Text + "Среднее значение q=(q1+q2')/2=" + VB6.Format(q * 100, "0.0") + "кг/м" + vbCrLf

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем повторный пересчет значения С" + vbCrLf
                    Text5.Text = Text5.Text + "Выполняем повторный пересчет значения С" + vbCrLf
                    srash10 = 1

                    GoTo 437

                End If


                ' ql is multiplied by 100 in place, so the formulas below work in the cm units of
                ' C.
                ql = ql * 100
                ' Qmax (qx) and the section force Q depend on the scheme. krs 0 and 2 use q*L/2
                ' and krs 1 uses 5*q*L/8. krs 3 uses q*L with Q = q*(L - C), and krs 4 resets q to
                ' q11 and uses the trapezoid. For krs 0 with q = 10 kg/cm, L = 600 cm and C = 108:
                ' Qmax = 3000 and Q = 3000 - 1080 = 1920 kg.
                Select Case krs

                    Case 0
                        qx = q * ql / 2
                        qras = qx - qc * q

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = Qmax-q*C = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                        Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                    Case 1

                        qx = 5 * q * ql / 8
                        qras = qx - qc * q

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = Qmax-q*C = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                        Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf

                    Case 2
                        qx = q * ql / 2
                        qras = qx - qc * q

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = Qmax-q*C = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                        Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf

                    Case 3
                        qx = q * ql
                        qras = q * (ql - qc)

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = q*(L-C) = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                        Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf


                    Case 4

                        q = q11
                        qx = (q + q55) * ql / 2
                        ' Trapezoid Q = (L - C)*(q1 - q2)/2 + L*q2/2. With L = 600, C = 108, q1 =
                        ' 10 and q2 = 20 it is 492*(-10)/2 + 6000 = 3540 kg.
                        qras = (ql - qc) * (q - q55) * 0.5 + ql * q55 * 0.5

                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q = (L-C)*(q1-q2)*0.5+L*q2*0.5 = " + VB6.Format(qras, "0.0") + "кг" + vbCrLf
                        Text5.Text = Text5.Text + "Q=" + VB6.Format(qras, "0.0") + "кг" + vbCrLf

                End Select
            End If

843:        srash5 = srash4 / qc

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение поперечной силы Qb, воспринимаемой бетоном в наклонном сечении  по формуле:" + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Qb = Mb/С = " + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf

            Text5.Text = Text5.Text + "Qb=Mb/С=" + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf

            If kot = 1 And bgh.Checked Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку Qb <= 2.5*Rbt*b*h0 = " + VB6.Format(2.5 * qrbt * qb * qh0, "0.0####") + "кг" + vbCrLf

            ' Qb = Mb/C is clamped between 0.5*Rbt*b*h0 and 2.5*Rbt*b*h0, but only when bgh is
            ' checked. With Mb = 348365 and C = 108, Qb = 3226 kg, which is below 0.5*6480 = 3240
            ' and is raised to it.
            If srash5 > 2.5 * qrbt * qb * qh0 And bgh.Checked Then
                srash5 = 2.5 * qrbt * qb * qh0
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется" + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем Qb = 2.5*Rbt*b*h0 = " + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf
                Text5.Text = Text5.Text + "Принимаем Qb=2.5*Rbt*b*h0=" + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется" + vbCrLf

                If kot = 1 And bgh.Checked Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку Qb >= 0.5*Rbt*b*h0 = " + VB6.Format(0.5 * qrbt * qb * qh0, "0.0####") + "кг" + vbCrLf

                If srash5 < 0.5 * qrbt * qb * qh0 And bgh.Checked Then
                    srash5 = 0.5 * qrbt * qb * qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется" + vbCrLf
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем Qb = 0.5*Rbt*b*h0 = " + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf
                    Text5.Text = Text5.Text + "Принимаем Qb=0.5*Rbt*b*h0=" + VB6.Format(srash5, "0.0####") + "кг" + vbCrLf
                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется" + vbCrLf
                End If

            End If

237:        qc0 = qc

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем длину проекции наклонной трещины С0 = С = " + VB6.Format(qc, "0.0####") + "см" + vbCrLf

            Text5.Text = Text5.Text + "С0=С=" + VB6.Format(qc, "0.0####") + "см" + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку С0 <= 2*h0" + vbCrLf
            ' C0 is C clamped to the range h0 to 2*h0. C = 108 with h0 = 36 gives C0 = 72.
            If qc0 > 2 * qh0 Then
                qc0 = 2 * qh0
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется" + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем C0 = 2*qh0 = " + VB6.Format(qc0, "0.0####") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Принимаем C0 = 2*qh0 = " + VB6.Format(qc0, "0.0####") + "см" + vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется" + vbCrLf
            End If


            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Выполняем проверку С0 > h0" + vbCrLf
            If qc0 < qh0 Then
                qc0 = qh0
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется" + vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Принимаем C0 = qh0 = " + VB6.Format(qc0, "0.0####") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Принимаем C0 = qh0 = " + VB6.Format(qc0, "0.0####") + "см" + vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется" + vbCrLf
            End If


            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение поперечной силы Qsw, воспринимаемой хомутами в наклонном сечении  по формуле 8.58" + vbCrLf
            ' Qsw = 0.75*qsw*C0 overwrites srash4, so Mb is no longer held after this line. In the
            ' example 0.75*44.8*72 = 2419 kg.
            srash4 = 0.75 * srash6 * qc0

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Qsw = 0.75*qsw*C0 = " + VB6.Format(srash4, "0.0####") + "кг" + vbCrLf

            Text5.Text = Text5.Text + "Qsw=0.75*qsw*C0=" + VB6.Format(srash4, "0.0####") + "кг" + vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем прочность наклонного сечения по формуле 8.56" + vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Q <= Qb+Qsw = " + VB6.Format(srash5 + srash4, "0.0####") + "кг" + vbCrLf
            Text5.Text = Text5.Text + "Qb+Qsw=" + VB6.Format(srash5 + srash4, "0.0####") + "кг" + vbCrLf

            ' The section passes when Q <= Qb + Qsw, for example 1920 against 3240 + 2419 = 5659,
            ' a ratio of 0.34. On success the larger of this ratio and the strip ratio is shown,
            ' green (OLE 65280) up to 0.9 and yellow (OLE 65535) above. On failure only this ratio
            ' is shown, in red.
            If qras > (srash5 + srash4) Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется. Прочность сечения не обеспечена" + vbCrLf
                Text5.Text = Text5.Text + "Прочность сечения не обеспечена" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(255)
                Text8(2).Text = "Qа:" + VB6.Format(qras / (srash5 + srash4), "0.00")

            Else
                srash9 = qras / (srash5 + srash4)

                If srash9 > srash8 Then srash8 = srash9

                If srash8 <= 0.9 Then
                    Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(65280)
                End If
                If srash8 > 0.9 Then
                    Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(65535)
                End If
                Text8(2).Text = "Qа:" + VB6.Format(srash8, "0.00")

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверка выполняется. Прочность сечения обеспечена" + vbCrLf
                Text5.Text = Text5.Text + "Прочность сечения обеспечена" + vbCrLf

            End If


            ' Swmax is recomputed with qx as the maximum shear, taken from Text1(16) when ktr is 1
            ' and from the scheme formula otherwise. For 6480*36/3000 it is 77.8 cm. A spacing qs
            ' above it replaces the Text8(2) ratio with a warning.
            If ktr = 1 Then qx = Val(Text1(16).Text)

            srash1 = qrbt * qb * qh0 * qh0 / qx

            If dsys6 <> 1 And izaplent = 0 Then
                If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 26850
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем значение максимально допустимого шага по формуле:" + vbCrLf
            If dsys66 <> 1 And izaplent = 0 Then
                If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 307
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Swmax = Rbt*b*h0*h0/Qmax = " + VB6.Format(srash1, "0.0") + "см" + vbCrLf

            Text5.Text = Text5.Text + "Swmax=Rbt*b*h0*h0/Qmax=" + VB6.Format(srash1, "0.0") + "см" + vbCrLf

            If qs > srash1 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Заданный шаг хомутов превышает максимально допустимый" + vbCrLf
                Text5.Text = Text5.Text + "Заданный шаг хомутов > Swmax" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                Text8(2).Text = "Sw>Swmax"
                Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(255)

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Заданный шаг хомутов не превышает максимально допустимый" + vbCrLf
            End If

            If dsys5 <> 5 Then
                If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 26850
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Проверяем конструктивные требования пункта 10.3.13 Sw <= 0.5*h0 и Sw <= 30см" + vbCrLf

            ' Construction limits: a spacing above 0.5*h0 only marks Text5 red, while one above 30
            ' cm also replaces the Text8(2) text.
            If qs > qh0 / 2 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Заданный шаг хомутов превышает значение 0.5*h0 =" + VB6.Format(qh0 / 2, "0.0") + "см" + vbCrLf
                Text5.Text = Text5.Text + "Sw>0.5*h0=" + VB6.Format(qh0 / 2, "0.0") + "см" + vbCrLf
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие Sw <= 0.5*h0 выполняется" + vbCrLf
            End If


            If qs > 30 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Заданный шаг хомутов превышает значение 30см" + vbCrLf
                Text5.Text = Text5.Text + "Sw>30см" + vbCrLf
                Text8(2).Text = "Sw>30см"
                Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(255)
                Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Условие Sw <= 30см выполняется" + vbCrLf

            End If

        End If

306:
        If dsys55 <> 5 Then
            If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 5673
        End If

        ' In checking mode with no red summary and no preceding selection, the checked count and
        ' spacing are appended to the lists. Val reads only the leading number of the kst3 and shh
        ' texts.
        If efrf1.Checked = True And System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> 255 And spis2 = "" Then
            Text3.Text = Text3.Text + VB6.Format(Val(kst3.Text), "0")
            Text4.Text = Text4.Text + VB6.Format(Val(shh.Text), "0")
        End If
307:
        If sys1 = "" And sys2 = "" And sys3 = "" And sys4 = "" Then
            If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 26850
        End If

        ' After a selection the saved kst3 and shh texts are put back, and Text1(12) gets the
        ' saved spacing in whole cm. The adopted diameter option is checked again with kop3 set to
        ' 1, and the form returns to selection mode with its selection inputs re-enabled.
        If spis2 <> "" Then
            kst3.Text = fctext
            shh.Text = Rab1
            If ii1111 = 1 Then kot = 1 'для повтора перерасчета хомутов
            Text1(12).Text = VB6.Format(Fix(Math.Abs(Val(Rab1)) / 10), "0")
            Text1(21).Text = VB6.Format(Val(fctext), "0")
            kop3 = 1
            Option3(kchp).Checked = True
            kop3 = 0
            Call Option3_CheckedChanged(Option3(kchp), New System.EventArgs())
            efrf.Checked = True
            kst4.Enabled = True
            jhy.Enabled = True
            efrf1.Checked = False
            podh1.Enabled = True
            podh2.Enabled = True

        End If

        If sys11 = "" And sys22 = "" And sys33 = "" And sys44 = "" Then
            If (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 5673
        End If
        Exit Sub

5673:
        ' The error exit shows a message with ssoob in the title and turns kpod from 1 into -1.
        MsgBox("При выполнени вычислений на поперечное армирование возникла ошибка. Проверьте правильность исходных данных.", MsgBoxStyle.Exclamation, "Ошибка " + ssoob)

        If kpod = 1 Then kpod = -1

    End Sub

End Class
End Namespace
