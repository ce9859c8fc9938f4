' Computes the deflection of a reinforced-concrete member by the method named in its report text
' (SP 63.13330.2012, 8.2.19–8.2.31). The steps are: choose the design moment, compare it with the
' cracking moment to pick a cracked or uncracked curvature, repeat that for the left and right
' support moments, derive the coefficient S, and combine S, span and curvatures into the
' deflection f. When kot = 1 each step is narrated in Russian into sprogib, and summary lines go
' to Text5. Most inputs are form-level values filled before the call (qfm1…qfm5, qfm22, qfm33,
' reinforcement areas, support moments, grids). With imntop = 1, repeated calls keep the largest
' deflection shown in Text25.
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Results leave the procedure only through form state: sprogib (report text), Text25
    ''' (deflection and its colour), Text5 (summary text and, in one case, its colour). The local
    ''' curvatures curv, curvL and curvR feed the final formula.
    ''' </summary>
    Private Sub progib()
        ' Every local Double or Short starts at 0, so a value skipped by an unchosen branch enters
        ' later formulas as 0.
        Dim irow, iload, ipos, ispan, isign As Short
        Dim alfaS1, alfaS2, eb1, epsRed, ebRed, fiRot, momF, momOp, momTab, sTab, sumAbsM, sumM, sumMS, stiff As Double
        Dim lspan, lcons, mLeft, mLeftAll, mRight, mRightAll, msAs1, msAs2, qval, qtype, qpos, qlen As Double
        Dim fprog, fDop, fadd, hRab, curv, curvL, curvR, mcons, scoef, psiS, xh, zsum As Double
        Dim stext, sprev As String
        ' The earlier report is stashed only when a previous result is on screen. The block at the
        ' end restores it if that earlier deflection is larger.
        If imntop = 1 And (Text25.Text <> "---") Then
            sprev = sprogib
        End If
        ' The report is cleared before the early exit below, so that exit leaves sprogib empty and
        ' Text25 unchanged.
        sprogib = ""
        ' For ktipras = 1 the calculation is skipped when Fm4.Text3(6) is numerically greater than
        ' Fm4.Text3(8).
        If ktipras = 1 And Val(Fm4.Text3(6).Text) > Val(Fm4.Text3(8).Text) Then Exit Sub
        ' kot = 1 turns on the narrated report. The numeric work runs the same whether or not kot
        ' is 1.
        If kot = 1 Then sprogib = sprogib & vbCrLf & "***Выполняем расчет по прогибу  ***" & vbCrLf & vbCrLf
        If kot = 1 Then sprogib = sprogib & vbCrLf & "[Расчет железобетонного элемента по прогибу согласно требований СП63.13330.2012 п.8.2.19...8.2.31]" & vbCrLf & vbCrLf
        ' ch3jk runs before any of the form-level results below are read.
        Call ch3jk()

        '---Ограничиваем прогиб---
        If erfref.Checked = True Then ' Признак расчета на технологические требования
            If kot = 1 Then sprogib = sprogib & "Значение МАХ допустимого прогиба ограничено технологическими или конструктивными требованиями" & vbCrLf
            ' With erfref checked the design moment is the full normative moment qfm1 divided by
            ' the factor in kprklkf1, e.g. 120000 / 1.2 = 100000. A blank or zero factor makes Val
            ' return 0, and Double division then yields Infinity rather than an exception.
            momF = qfm1 / Val(kprklkf1.Text)
            If kot = 1 Then sprogib = sprogib & "Значение момента от всех нормативных нагрузок " + "Мf = M = " + VB6.Format(momF, "0.0##") + "кг*см" & vbCrLf
        Else
            If kot = 1 Then sprogib = sprogib & "Значение МАХ допустимого прогиба ограничено эстетико-психологическими требованиями" & vbCrLf
            ' Without erfref, qfm2 is removed from qfm1 before dividing by the same factor.
            ' Example: (120000 − 30000) / 1.2 = 75000.
            momF = (qfm1 - qfm2) / Val(kprklkf1.Text)
            If kot = 1 Then sprogib = sprogib & "Значение момента от нормативных нагрузок длительного действия " + "Мf = Ml = " + VB6.Format(momF, "0.0##") + "кг*см" & vbCrLf
        End If '--------------Применяем формулы 8.138 - 8.140 СП63.13330.2012------------

        ' This condition picks only the wording ("on the support" versus "at midspan"). qfm3 is
        ' used as the cracking moment either way. The same test is repeated for the curvature
        ' headings and for the S table headings.
        If ktipras = 0 And (Combo1(1).Visible = False) And ((_Toolbar3_Button2.Checked And _Toolbar3_Button6.Checked) Or Option7(6).Checked = True Or Option7(12).Checked = True) Then
            If kot = 1 Then sprogib = sprogib & "Значение момента трещинообразования на опоре " + "Мcrc = " + VB6.Format(qfm3, "0.0##") + "кг*см" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "(смотри расчет на трещинообразование) " & vbCrLf
        Else
            If kot = 1 Then sprogib = sprogib & "Значение момента трещинообразования в середине пролета " + "Мcrc = " + VB6.Format(qfm3, "0.0##") + "кг*см" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "(смотри расчет на трещинообразование) " & vbCrLf
        End If

        '----------Проверяем наличие трещин-------------------------------------------
        If momF >= qfm3 Then
            ' Cracks are assumed when momF reaches or exceeds qfm3, so equality goes to the
            ' cracked branch. Either branch ends by setting curv.
            If kot = 1 Then sprogib = sprogib & "Кривизну определяем с учетом трещин (Mcrc < Мf)" & vbCrLf
            ' Example: qfm3 = 50000 and momF = 100000 give 1 − 0.8·0.5 = 0.6. Any result below 0.2
            ' is raised to 0.2 just after.
            psiS = 1 - 0.8 * qfm3 / momF
            If kot = 1 Then sprogib = sprogib & "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + VB6.Format(psiS, "0.0##") & vbCrLf
            If psiS < 0.2 Then
                If kot = 1 Then sprogib = sprogib & "Так как значение Ws<0.2 принимаем Ws = 0.2" & vbCrLf
                psiS = 0.2
            End If
            ' The short-term strain 0.0015 is used only when qfm2 is positive and fdwef is
            ' unchecked. Otherwise one of the fot options sets 0.0024, 0.0028 or 0.0034, and a
            ' later checked option overrides an earlier one. If none of them is checked, epsRed is
            ' still 0 here, and the division that follows gives Infinity.
            If qfm2 <= 0 Or fdwef.Checked = True Then ' Если нет постоянной нагрузки
                If fot75.Checked = True Then epsRed = 0.0024
                If fot50.Checked = True Then epsRed = 0.0028
                If fot40.Checked = True Then epsRed = 0.0034
            Else
                epsRed = 0.0015
            End If


            If kot = 1 Then sprogib = sprogib & "Коэффициент Eb1,red = " + VB6.Format(epsRed, "0.0000") + " (п.6.1.21 СП63.13330.2012)" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "Приведенный модуль деформации бетона Eb,red: " & vbCrLf
            ' The reduced modulus is Text22 divided by the strain. Example: 150 / 0.0015 = 100000.
            ebRed = Val(Text22.Text) / epsRed
            If kot = 1 Then sprogib = sprogib & "Eb,red = Rb,ser/Eb1,red = " + VB6.Format(ebRed, "0.0") + "кг/см2" & vbCrLf

            If kot = 1 Then sprogib = sprogib & "Площадь растянутой арматуры Аs = " + VB6.Format(qasprnf, "0.0##") + "см2" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "Площадь сжатой арматуры Аs' = " + VB6.Format(qasprvf, "0.0##") + "см2" & vbCrLf
            ' alfaS1 is set only when compressed steel exists. Otherwise it stays 0, and the
            ' compressed-steel terms of msAs1, xh and Ired vanish.
            If qasprvf > 0 Then
                If kot = 1 Then sprogib = sprogib & "Коэффициент привидения сжатой арматуры к бетону As1: " & vbCrLf
                alfaS1 = les / ebRed
                If kot = 1 Then sprogib = sprogib & "As1 = Es/Eb,red = " + VB6.Format(alfaS1, "0.0##") & vbCrLf

            End If
            If qasprnf > 0 Then
                If kot = 1 Then sprogib = sprogib & "Коэффициент привидения растянутой арматуры к бетону As2: " & vbCrLf
                ' The tensile-steel ratio is divided by psiS, so a smaller psiS (0.2 at least)
                ' raises alfaS2. Example: Es = 2000000, ebRed = 100000, psiS = 0.6 gives 33.3.
                alfaS2 = les / ebRed / psiS
                If kot = 1 Then sprogib = sprogib & "As2 = Es/(Eb,red*Ws) = " + VB6.Format(alfaS2, "0.0##") & vbCrLf
            End If
            ' Example: Text1(0) = 0.5 and Text1(20) = 4 give hRab = 50 − 4 = 46. Text1(1) receives
            ' the same ×100 in the ratios below.
            hRab = Val(Text1(0).Text) * 100 - Val(Text1(20).Text) ' расчетная высота - h0=h-a

            ' The reinforcement ratio is times alfaS2, divided by b·h0. Example: As = 10, alfaS2 =
            ' 20, h0 = 46, b = 0.3·100 = 30 gives 200 / 1380 ≈ 0.1449. A zero width or h0 makes
            ' this Infinity or NaN.
            msAs2 = qasprnf * alfaS2 / hRab / Val(Text1(1).Text) / 100
            If kot = 1 Then sprogib = sprogib & "Значение Ms*As2 = As*As2/(b*h0) = " + VB6.Format(msAs2, "0.0#######") & vbCrLf
            msAs1 = qasprvf * alfaS1 / hRab / Val(Text1(1).Text) / 100
            If kot = 1 Then sprogib = sprogib & "Значение Ms'*As1 = As'*As1/(b*h0) = " + VB6.Format(msAs1, "0.0#######") & vbCrLf
            ' Toolbar4 buttons 1 and 4 select the rectangular section. Any other choice adds the
            ' flange overhang term (jb_ − b)·jhf / (b·h0) to zsum.
            If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then

                zsum = msAs1 + msAs2
                If kot = 1 Then sprogib = sprogib & "Значение z = Ms'*As1+Ms*As2 = " + VB6.Format(zsum, "0.0######") & vbCrLf
            Else
                zsum = msAs1 + msAs2 + (jb_ - Val(Text1(1).Text) * 100) * jhf / Val(Text1(1).Text) / 100 / hRab
                If kot = 1 Then sprogib = sprogib & "Значение z = Ms'*As1+Ms*As2+(bf-b)/b/h0 = " + VB6.Format(zsum, "0.0######") & vbCrLf
            End If
            If kot = 1 Then sprogib = sprogib & "Вычисляем по формуле (8.151) высоту сжатой зоны X: " & vbCrLf
            ' The formula is the positive root of the compressed-zone equation, scaled back by h0.
            ' Example with zsum = msAs2 = 0.1449 and msAs1 = 0: 46·(√(0.0210 + 0.2898) − 0.1449) ≈
            ' 46·0.4126 ≈ 18.98.
            xh = hRab * (Sqrt(zsum * zsum + 2 * (msAs2 + msAs1 * Val(Text1(25).Text) / hRab)) - zsum)
            If kot = 1 Then sprogib = sprogib & "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + VB6.Format(xh, "0.0000") + "см" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения (формула 8.148): " & vbCrLf
            If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then

                ' The rectangular Ired sums the compressed concrete about the neutral axis
                ' (b·x³/3) and the transformed tensile and compressed steel, each as area × ratio
                ' × squared lever arm.
                qired = Val(Text1(1).Text) * 100 * (xh ^ 3) / 3 + alfaS2 * qasprnf * (hRab - xh) ^ 2 + alfaS1 * qasprvf * (xh - Val(Text1(25).Text)) ^ 2
                If kot = 1 Then sprogib = sprogib & "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + VB6.Format(qired, "0.0##") + "см4" & vbCrLf
            Else
                ' When x lies within the flange, the overhang contributes like the web, (bf −
                ' b)·x³/3. When x is deeper than jhf, the overhang is a full slab of thickness jhf
                ' with its own inertia plus a parallel-axis shift to its mid-depth x − hf/2.
                If xh <= jhf Then
                    qired = Val(Text1(1).Text) * 100 * (xh ^ 3) / 3 + (jb_ - Val(Text1(1).Text) * 100) * xh ^ 3 / 3 + alfaS2 * qasprnf * (hRab - xh) ^ 2 + alfaS1 * qasprvf * (xh - Val(Text1(25).Text)) ^ 2

                    If kot = 1 Then sprogib = sprogib & "Ired = b*X*X*X/3+(bf-b)*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + VB6.Format(qired, "0.0##") + "см4" & vbCrLf
                Else
                    qired = Val(Text1(1).Text) * 100 * (xh ^ 3) / 3 + (jb_ - Val(Text1(1).Text) * 100) * jhf ^ 3 / 12 + jhf * (jb_ - Val(Text1(1).Text) * 100) * (xh - jhf / 2) ^ 2 + alfaS2 * qasprnf * (hRab - xh) ^ 2 + alfaS1 * qasprvf * (xh - Val(Text1(25).Text)) ^ 2

                    If kot = 1 Then sprogib = sprogib & "Ired = b*X*X*X/3+(bf-b)*hf^3/12+hf*(bf-b)*(X-hf/2)^2+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + VB6.Format(qired, "0.0##") + "см4" & vbCrLf
                End If

            End If

            If ktipras = 0 And Combo1(1).Visible = False And ((_Toolbar3_Button2.Checked And _Toolbar3_Button6.Checked) Or Option7(6).Checked = True Or Option7(12).Checked = True) Then
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре по формуле (8.142): " & vbCrLf
            Else
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну в пролете по формуле (8.142): " & vbCrLf
            End If

            ' Example curvature: 100000 / (100000 · 1000000) = 1e-6 per unit length. This value
            ' later multiplies S·L² in the deflection.
            curv = momF / ebRed / qired
            If kot = 1 Then sprogib = sprogib & "1/r = Mf/Eb,red/Ired =" + VB6.Format(curv, "0.0###############") + " (1/см)" & vbCrLf
            ' Stiffness is only reported, not used further. It appears when ikons is non-zero and
            ' iop9 is 6 or 12, the same cases that later add the cantilever rotation.
            If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                stiff = ebRed * qired
                If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb,red*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
            End If

        Else
            '--------------Применяем формулы 8.141, 8.146 - 8.150 СП63.13330.2012------------
            ' Кривизну определяем без учета трещин (Mcrc >= Мf/К)

            If kot = 1 Then sprogib = sprogib & "Кривизну определяем без учета трещин (Mcrc >= Мf/К)" & vbCrLf
            ' In the uncracked case Ired is not recomputed. qfm5 from the cracking calculation is
            ' reused as is.
            If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "Ired = " + VB6.Format(qfm5, "0.0##") + "см4" & vbCrLf

            If erfref.Checked = True Then
                If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.146):" & vbCrLf
                ' With erfref the modulus is 0.85·Eb, e.g. 0.85·300000 = 255000. Otherwise it is
                ' Eb / (1 + φb,cr) from hthy(0), e.g. 300000 / (1 + 2) = 100000.
                eb1 = 0.85 * Val(Text20.Text)
                If kot = 1 Then sprogib = sprogib & "Eb1 = 0.85*Eb = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
            Else
                ' m(17) only chooses between two headings; the creep value itself always comes
                ' from hthy(0).
                If kot = 1 And m(17).Checked = False Then sprogib = sprogib & "Коэффициент ползучести бетона (таблица 6.12):" & vbCrLf
                If kot = 1 And m(17).Checked = True Then sprogib = sprogib & "Коэффициент ползучести бетона:" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "фb,cr = " + VB6.Format(Val(hthy(0).Text), "0.0#") & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.147):" & vbCrLf
                eb1 = Val(Text20.Text) / (1 + Val(hthy(0).Text))
                If kot = 1 Then sprogib = sprogib & "Eb1 = Eb/(1+фb,cr) = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
            End If

            If ktipras = 0 And Combo1(1).Visible = False And ((_Toolbar3_Button2.Checked And _Toolbar3_Button6.Checked) Or Option7(6).Checked = True Or Option7(12).Checked = True) Then
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре по формуле (8.142): " & vbCrLf
            Else
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну в пролете по формуле (8.142): " & vbCrLf
            End If

            ' This branch shares momF with the cracked branch but divides by eb1·qfm5. Example:
            ' 100000 / (100000 · 2000000) = 5e-7.
            curv = momF / eb1 / qfm5
            If kot = 1 Then sprogib = sprogib & "1/r = Mf/Eb1/Ired =" + VB6.Format(curv, "0.0###############") + " (1/см)" & vbCrLf
            If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                stiff = eb1 * qfm5
                If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb1*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
            End If
        End If
        ' The support curvatures start at zero so a support whose total moment is 0 adds nothing
        ' to the final formula.
        curvL = 0
        curvR = 0
        ' With ktipras = 0 the support moments come from form fields. With 1 or 2 they are read
        ' from Fm4 text fields, a different pair for each mode.
        If ktipras = 0 Then
            mLeft = qmaxleft
            mLeftAll = qmaxleftall
            mRight = qmaxright
            mRightAll = qmaxrightall

        Else
            If ktipras = 1 Then
                mLeft = Val(Fm4.text3_15.Text)
                mLeftAll = Val(Fm4.Text3(0).Text)
                mRight = Val(Fm4.text3_16.Text)
                mRightAll = Val(Fm4.Text3(1).Text)
            End If
            If ktipras = 2 Then
                mLeft = Val(Fm4.text3_17.Text)
                mLeftAll = Val(Fm4.Text3(2).Text)
                mRight = Val(Fm4.text3_18.Text)
                mRightAll = Val(Fm4.Text3(3).Text)
            End If
            ' Unless Fm4.Op1 is checked, the Fm4 moments are multiplied by a length field over
            ' 1000. ktipras = 2 uses Text3(6) and ktipras = 1 uses Text3(8). Example: 4 · 6000 /
            ' 1000 = 24.
            If Fm4.Op1.Checked = False And ktipras = 2 Then
                mLeft = mLeft * Val(Fm4.Text3(6).Text) / 1000
                mLeftAll = mLeftAll * Val(Fm4.Text3(6).Text) / 1000
                mRight = mRight * Val(Fm4.Text3(6).Text) / 1000
                mRightAll = mRightAll * Val(Fm4.Text3(6).Text) / 1000
            End If
            If Fm4.Op1.Checked = False And ktipras = 1 Then
                mLeft = mLeft * Val(Fm4.Text3(8).Text) / 1000
                mLeftAll = mLeftAll * Val(Fm4.Text3(8).Text) / 1000
                mRight = mRight * Val(Fm4.Text3(8).Text) / 1000
                mRightAll = mRightAll * Val(Fm4.Text3(8).Text) / 1000
            End If

            ' The support blocks below multiply by 100000, so these divisions cancel out there.
            ' The qmax values used for ktipras = 0 skip this division but get the same ×100000.
            mLeft /= 100000
            mLeftAll /= 100000
            mRight /= 100000
            mRightAll /= 100000
            ' After this, mLeft holds the total minus the entered value. Example: total 3 and
            ' entered 1 give mLeft = 2, so the long-term moment below becomes (3 − 2)·100000 =
            ' 100000.
            mLeft = mLeftAll - mLeft
            mRight = mRightAll - mRight
        End If

        ' The left-support curvature is computed only for a non-zero total moment. Abs makes the
        ' sign of the support moment irrelevant here.
        If mLeftAll <> 0 Then
            If kot = 1 Then sprogib = sprogib & vbCrLf & "<<<Расчет кривизны на опоре слева>>>" & vbCrLf
            If erfref.Checked = True Then
                If kot = 1 Then sprogib = sprogib & "Значение расчетного момента от всех нагрузок " + "Мf1 = M = " + VB6.Format(Abs(mLeftAll) * 100000, "0.0##") + "кг*см" & vbCrLf
                momOp = Abs(mLeftAll) * 100000
            Else
                ' Abs is applied to each part separately, so totals and parts of opposite sign add
                ' rather than cancel.
                momOp = Abs(mLeftAll) * 100000 - Abs(mLeft) * 100000
                If kot = 1 Then sprogib = sprogib & "Значение расчетного момента от нагрузок длительного действия " + "Мf1 = Ml = " + VB6.Format(momOp, "0.0##") + "кг*см" & vbCrLf
            End If
            If kot = 1 Then sprogib = sprogib & "Значение момента трещинообразования на опоре слева " + "Мcrc = " + VB6.Format(qfm33, "0.0##") + "кг*см" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "(смотрите расчет на трещинообразование) " & vbCrLf
            ' The crack test divides momOp by the kprklkf1 factor, but psiS and the curvature
            ' below use momOp undivided. A qfm33 of exactly 0 always selects the uncracked branch.
            If momOp / Val(kprklkf1.Text) >= qfm33 And qfm33 <> 0 Then
                '----------Если есть трещины-----------------------------------------------------------------
                If kot = 1 Then sprogib = sprogib & "По результатам расчета на трещинообразование в растянутой зоне имеются трещины." & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Кривизну на опоре слева определяем с учетом трещин (Mcrc < Мf1/К)" & vbCrLf
                ' Example: qfm33 = 40000 and momOp = 80000 give 1 − 0.4 = 0.6. Values under 0.2
                ' are raised to 0.2.
                psiS = 1 - 0.8 * qfm33 / momOp
                If kot = 1 Then sprogib = sprogib & "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + VB6.Format(psiS, "0.0##") & vbCrLf
                If psiS < 0.2 Then
                    If kot = 1 Then sprogib = sprogib & "Так как значение Ws<0.2 принимаем Ws = 0.2" & vbCrLf
                    psiS = 0.2
                End If
                ' As at midspan, the short-term value 0.0015 goes with a short-term share (qfm22 > 0)
                ' while fdwef is unchecked, and the fot options set the long-term value otherwise.
                ' If none of them is checked, epsRed keeps whatever this call set before.
                If qfm22 > 0 And fdwef.Checked = False Then
                    epsRed = 0.0015
                Else : If fot75.Checked = True Then epsRed = 0.0024
                    If fot50.Checked = True Then epsRed = 0.0028
                    If fot40.Checked = True Then epsRed = 0.0034
                End If
                If kot = 1 Then sprogib = sprogib & "Коэффициент Eb1,red = " + VB6.Format(epsRed, "0.0000") + " (п.6.1.21 СП63.13330.2012)" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Приведенный модуль деформации бетона Eb,red: " & vbCrLf
                ebRed = Val(Text22.Text) / epsRed
                If kot = 1 Then sprogib = sprogib & "Eb,red = Rb,ser/Eb1,red = " + VB6.Format(ebRed, "0.0") + "кг/см2" & vbCrLf

                ' Supports use their own reinforcement areas, qasprnff and qasprvff, not the
                ' midspan qasprnf and qasprvf.
                If kot = 1 Then sprogib = sprogib & "Площадь растянутой арматуры Аs = " + VB6.Format(qasprnff, "0.0##") + "см2" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Площадь сжатой арматуры Аs' = " + VB6.Format(qasprvff, "0.0##") + "см2" & vbCrLf
                ' If the support has no compressed steel, alfaS1 keeps any value set earlier in
                ' this call. msAs1 is still 0 because qasprvff is 0.
                If qasprvff > 0 Then
                    If kot = 1 Then sprogib = sprogib & "Коэффициент привидения сжатой арматуры к бетону As1: " & vbCrLf
                    alfaS1 = les / ebRed
                    If kot = 1 Then sprogib = sprogib & "As1 = Es/Eb,red = " + VB6.Format(alfaS1, "0.0##") & vbCrLf
                End If
                If qasprnff > 0 Then
                    If kot = 1 Then sprogib = sprogib & "Коэффициент привидения растянутой арматуры к бетону As2: " & vbCrLf
                    alfaS2 = les / ebRed / psiS
                    If kot = 1 Then sprogib = sprogib & "As2 = Es/(Eb,red*Ws) = " + VB6.Format(alfaS2, "0.0##") & vbCrLf
                End If
                ' h0 is recomputed from the same fields as at midspan, so it matches unless those
                ' fields change during the call.
                hRab = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
                msAs2 = qasprnff * alfaS2 / hRab / Val(Text1(1).Text) / 100
                If kot = 1 Then sprogib = sprogib & "Значение Ms*As2 = As*As2/(b*h0) = " + VB6.Format(msAs2, "0.0#######") & vbCrLf
                msAs1 = qasprvff * alfaS1 / hRab / Val(Text1(1).Text) / 100
                If kot = 1 Then sprogib = sprogib & "Значение Ms'*As1 = As'*As1/(b*h0) = " + VB6.Format(msAs1, "0.0#######") & vbCrLf

                ' Unlike midspan, no flange term is added at the supports. Both z and Ired use the
                ' rectangular formulas whatever toolbar button is checked.
                zsum = msAs1 + msAs2
                If kot = 1 Then sprogib = sprogib & "Значение z = Ms'*As1+Ms*As2 = " + VB6.Format(zsum, "0.0######") & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Вычисляем по формуле (8.151) высоту сжатой зоны X: " & vbCrLf
                xh = hRab * (Sqrt(zsum * zsum + 2 * (msAs2 + msAs1 * Val(Text1(25).Text) / hRab)) - zsum)
                If kot = 1 Then sprogib = sprogib & "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + VB6.Format(xh, "0.0000") + "см" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения (формула 8.148): " & vbCrLf
                qired = Val(Text1(1).Text) * 100 * (xh ^ 3) / 3 + alfaS2 * qasprnff * (hRab - xh) ^ 2 + alfaS1 * qasprvff * (xh - Val(Text1(25).Text)) ^ 2
                If kot = 1 Then sprogib = sprogib & "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + VB6.Format(qired, "0.0##") + "см4" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре слева по формуле (8.142): " & vbCrLf
                ' curvL feeds only the support-moment deflection formula at the end.
                curvL = momOp / ebRed / qired
                If kot = 1 Then sprogib = sprogib & "1/rl = Mf1/Eb,red/Ired =" + VB6.Format(curvL, "0.0###############") + " (1/см)" & vbCrLf
                If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                    stiff = ebRed * qired
                    If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb,red*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
                End If

            Else
                '--------------Если нет трещин -------------------------------------------------------------------
                If kot = 1 Then sprogib = sprogib & "Кривизну на опоре определяем без учета трещин (Mcrc >= Мf1/К)" & vbCrLf
                ' The uncracked support reuses the midspan qfm5 and the same Eb1 rules, differing
                ' only in momOp.
                If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Ired = " + VB6.Format(qfm5, "0.0##") + "см4" & vbCrLf
                If erfref.Checked = True Then
                    If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.146):" & vbCrLf
                    eb1 = 0.85 * Val(Text20.Text)
                    If kot = 1 Then sprogib = sprogib & "Eb1 = 0.85*Eb = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
                Else
                    If kot = 1 And m(17).Checked = False Then sprogib = sprogib & "Коэффициент ползучести бетона (таблица 6.12):" & vbCrLf
                    If kot = 1 And m(17).Checked = True Then sprogib = sprogib & "Коэффициент ползучести бетона:" & vbCrLf
                    If kot = 1 Then sprogib = sprogib & "фb,cr = " + VB6.Format(Val(hthy(0).Text), "0.0#") & vbCrLf
                    If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.147):" & vbCrLf
                    eb1 = Val(Text20.Text) / (1 + Val(hthy(0).Text))
                    If kot = 1 Then sprogib = sprogib & "Eb1 = Eb/(1+фb,cr) = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
                End If
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре слева по формуле (8.142): " & vbCrLf
                ' Example: momOp = 100000, eb1 = 100000 and qfm5 = 2000000 give curvL = 5e-7.
                curvL = momOp / eb1 / qfm5
                If kot = 1 Then sprogib = sprogib & "1/rl = Mf1/Eb1/Ired =" + VB6.Format(curvL, "0.0###############") + " (1/см)" & vbCrLf
                If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                    stiff = eb1 * qfm5
                    If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb1*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
                End If
            End If
        End If
        ' The right support repeats the left-support steps with mRight and mRightAll. It compares
        ' against the same qfm33, so both supports share one cracking moment.
        If mRightAll <> 0 Then
            If kot = 1 Then sprogib = sprogib & vbCrLf & "<<<Расчет кривизны на опоре справа>>>" & vbCrLf
            If erfref.Checked = True Then
                If kot = 1 Then sprogib = sprogib & "Значение расчетного момента от всех нагрузок " + "Мf2 = M = " + VB6.Format(Abs(mRightAll) * 100000, "0.0##") + "кг*см" & vbCrLf
                momOp = Abs(mRightAll) * 100000
            Else
                momOp = Abs(mRightAll) * 100000 - Abs(mRight) * 100000
                If kot = 1 Then sprogib = sprogib + "Значение расчетного момента от нагрузок длительного действия " + "Мf2 = Ml = " + VB6.Format(momOp, "0.0##") + "кг*см" & vbCrLf
            End If
            If kot = 1 Then sprogib = sprogib & "Значение момента трещинообразования на опоре справа " + "Мcrc = " + VB6.Format(qfm33, "0.0##") + "кг*см" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "(смотри расчет на трещинообразование) " & vbCrLf
            ' As on the left, qfm33 = 0 sends this support to the uncracked branch, and the factor
            ' applies only to the test.
            If momOp / Val(kprklkf1.Text) >= qfm33 And qfm33 <> 0 Then
                '----------Если есть трещины-----------------------------------------------------------------
                If kot = 1 Then sprogib = sprogib & "По результатам расчета на трещинообразование в растянутой зоне имеются трещины." & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Кривизну на опоре справа определяем с учетом трещин (Mcrc < Мf2/К)" & vbCrLf
                psiS = 1 - 0.8 * qfm33 / momOp
                If kot = 1 Then sprogib = sprogib & "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Mf = " + VB6.Format(psiS, "0.0##") & vbCrLf
                If psiS < 0.2 Then
                    If kot = 1 Then sprogib = sprogib & "Так как значение Ws<0.2 принимаем Ws = 0.2" & vbCrLf
                    psiS = 0.2
                End If
                If qfm22 > 0 And fdwef.Checked = False Then
                    epsRed = 0.0015
                Else : If fot75.Checked = True Then epsRed = 0.0024
                    If fot50.Checked = True Then epsRed = 0.0028
                    If fot40.Checked = True Then epsRed = 0.0034
                End If
                If kot = 1 Then sprogib = sprogib & "Коэффициент Eb1,red = " + VB6.Format(epsRed, "0.0000") + " (п.6.1.21 СП63.13330.2012)" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Приведенный модуль деформации бетона Eb,red: " & vbCrLf
                ebRed = Val(Text22.Text) / epsRed
                If kot = 1 Then sprogib = sprogib & "Eb,red = Rb,ser/Eb1,red = " + VB6.Format(ebRed, "0.0") + "кг/см2" & vbCrLf

                If kot = 1 Then sprogib = sprogib & "Площадь растянутой арматуры Аs = " + VB6.Format(qasprnff, "0.0##") + "см2" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Площадь сжатой арматуры Аs' = " + VB6.Format(qasprvff, "0.0##") + "см2" & vbCrLf
                If qasprvff > 0 Then
                    If kot = 1 Then sprogib = sprogib & "Коэффициент привидения сжатой арматуры к бетону As1: " & vbCrLf
                    alfaS1 = les / ebRed
                    If kot = 1 Then sprogib = sprogib & "As1 = Es/Eb,red = " + VB6.Format(alfaS1, "0.0##") & vbCrLf
                End If
                If qasprnff > 0 Then
                    If kot = 1 Then sprogib = sprogib & "Коэффициент привидения растянутой арматуры к бетону As2: " & vbCrLf
                    alfaS2 = les / ebRed / psiS
                    If kot = 1 Then sprogib = sprogib & "As2 = Es/(Eb,red*Ws) = " + VB6.Format(alfaS2, "0.0##") & vbCrLf
                End If
                hRab = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
                msAs2 = qasprnff * alfaS2 / hRab / Val(Text1(1).Text) / 100
                If kot = 1 Then sprogib = sprogib & "Значение Ms*As2 = As*As2/(b*h0) = " + VB6.Format(msAs2, "0.0#######") & vbCrLf
                msAs1 = qasprvff * alfaS1 / hRab / Val(Text1(1).Text) / 100
                If kot = 1 Then sprogib = sprogib & "Значение Ms'*As1 = As'*As1/(b*h0) = " + VB6.Format(msAs1, "0.0#######") & vbCrLf

                zsum = msAs1 + msAs2
                If kot = 1 Then sprogib = sprogib & "Значение z = Ms'*As1+Ms*As2 = " + VB6.Format(zsum, "0.0######") & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Вычисляем по формуле (8.151) высоту сжатой зоны X: " & vbCrLf
                xh = hRab * (Sqrt(zsum * zsum + 2 * (msAs2 + msAs1 * Val(Text1(25).Text) / hRab)) - zsum)
                If kot = 1 Then sprogib = sprogib & "X = h0*(корень{z*z+2*(Ms*As2+Ms'*As1*a'/h0)}-z) = " + VB6.Format(xh, "0.0000") + "см" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения (формула 8.148): " & vbCrLf
                qired = Val(Text1(1).Text) * 100 * (xh ^ 3) / 3 + alfaS2 * qasprnff * (hRab - xh) ^ 2 + alfaS1 * qasprvff * (xh - Val(Text1(25).Text)) ^ 2
                If kot = 1 Then sprogib = sprogib & "Ired = b*X*X*X/3+As2*As*(h0-X)^2+As1*As'*(X-a')^2 = " + VB6.Format(qired, "0.0##") + "см4" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре справа по формуле (8.142): " & vbCrLf
                ' curvR is combined with curvL as their average in the final formula.
                curvR = momOp / ebRed / qired
                If kot = 1 Then sprogib = sprogib & "1/rr = Mf2/Eb,red/Ired =" + VB6.Format(curvR, "0.0###############") + " (1/см)" & vbCrLf
                If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                    stiff = ebRed * qired
                    If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb,red*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
                End If

            Else
                '--------------Если нет трещин -------------------------------------------------------------------
                If kot = 1 Then sprogib = sprogib & "Кривизну на опоре определяем без учета трещин (Mcrc >= Мf2/К)" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Момент инерции приведенного сечения относительно его центра тяжести (смотри расчет Мcrc):" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Ired = " + VB6.Format(qfm5, "0.0##") + "см4" & vbCrLf
                If erfref.Checked = True Then
                    If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.146):" & vbCrLf
                    eb1 = 0.85 * Val(Text20.Text)
                    If kot = 1 Then sprogib = sprogib & "Eb1 = 0.85*Eb = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
                Else
                    If kot = 1 And m(17).Checked = False Then sprogib = sprogib & "Коэффициент ползучести бетона (таблица 6.12):" & vbCrLf
                    If kot = 1 And m(17).Checked = True Then sprogib = sprogib & "Коэффициент ползучести бетона:" & vbCrLf
                    If kot = 1 Then sprogib = sprogib & "фb,cr = " + VB6.Format(Val(hthy(0).Text), "0.0#") & vbCrLf
                    If kot = 1 Then sprogib = sprogib & "Модуль деформации сжатого бетона Eb1 (формула 8.147):" & vbCrLf
                    eb1 = Val(Text20.Text) / (1 + Val(hthy(0).Text))
                    If kot = 1 Then sprogib = sprogib & "Eb1 = Eb/(1+фb,cr) = " + VB6.Format(eb1, "0.0##") + "кг/см2" & vbCrLf
                End If
                If kot = 1 Then sprogib = sprogib & "Вычисляем кривизну на опоре справа по формуле (8.142): " & vbCrLf
                curvR = momOp / eb1 / qfm5
                If kot = 1 Then sprogib = sprogib & "1/rr = Mf2/Eb1/Ired =" + VB6.Format(curvR, "0.0###############") + " (1/см)" & vbCrLf
                If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then
                    stiff = eb1 * qfm5
                    If kot = 1 Then sprogib = sprogib & "Жесткость сечения J = Eb1*Ired =" + VB6.Format(stiff, "0") + " (кг*см2)" & vbCrLf
                End If
            End If
        End If

        ' S comes from a table only for ktipras = 0. erfref picks the MS3 grid (all loads);
        ' otherwise a long-term grid is assembled in Form4.MS5. For ktipras 1 and 2, S is fixed
        ' below.
        If ktipras = 0 Then
            If erfref.Checked = True Then
                If Combo1(1).Visible = False And ((_Toolbar3_Button2.Checked And _Toolbar3_Button6.Checked) Or Option7(6).Checked = True Or Option7(12).Checked = True) Then
                    If kot = 1 Then sprogib = sprogib & vbCrLf & "Таблица значений моментов на опоре" & vbCrLf
                Else
                    If kot = 1 Then sprogib = sprogib & vbCrLf & "Таблица значений моментов в середине пролета" & vbCrLf
                End If
                If kot = 1 Then sprogib = sprogib & "по каждой нагрузке и коэффициента S: " & vbCrLf & vbCrLf
                sumAbsM = 0
                sumMS = 0
                sumM = 0
                ' Row 0 is a header and is skipped. Each row gives a moment in column 1 and its S
                ' in column 2. S is averaged with |M| as the weight, while sumM keeps the signed
                ' total for the sign of f later.
                For irow = 1 To MS3.Rows - 1
                    MS3.Row = irow
                    MS3.Col = 1
                    momTab = Val(MS3.Text)
                    MS3.Col = 2
                    sTab = Val(MS3.Text)
                    sumAbsM = sumAbsM + Abs(momTab)
                    sumM = sumM + momTab
                    sumMS = sumMS + Abs(momTab) * sTab
                Next irow
                ' Example: rows (10, 0.104) and (−5, 0.125) give (1.04 + 0.625) / 15 ≈ 0.111. An
                ' all-zero table gives S = 0, so f becomes 0 in the simple case.
                If sumAbsM <> 0 Then
                    scoef = sumMS / sumAbsM
                Else
                    scoef = 0
                End If
                If kot = 1 Then sprogib = sprogib & vbCrLf & vbCrLf & "Cредневзвешенное значение коэффициента S:" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "S = " + VB6.Format(scoef, "0.0################") & vbCrLf
            Else
                If Combo1(1).Visible = False And ((_Toolbar3_Button2.Checked And _Toolbar3_Button6.Checked) Or Option7(6).Checked = True Or Option7(12).Checked = True) Then
                    If kot = 1 Then sprogib = sprogib & vbCrLf & "Таблица значений моментов на опоре" & vbCrLf
                Else
                    If kot = 1 Then sprogib = sprogib & vbCrLf & "Таблица значений моментов в середине пролета" & vbCrLf
                End If
                If kot = 1 Then sprogib = sprogib & "по каждой длительной нагрузке и коэффициента S: " & vbCrLf & vbCrLf
                ' MS5 is sized like Form4.MS4, and rows are paired by index with MS3. Columns 0
                ' and 2 come from MS3 and column 1 from Form4.MS4, so each long-term moment keeps
                ' the S of the MS3 row at the same position.
                Form4.MS5.Rows = Form4.MS4.Rows
                For irow = 1 To Form4.MS4.Rows - 1
                    Form4.MS4.Row = irow
                    Form4.MS5.Row = irow
                    MS3.Row = irow
                    Form4.MS4.Col = 0
                    Form4.MS5.Col = 0
                    MS3.Col = 0
                    Form4.MS5.Text = MS3.Text
                    Form4.MS4.Col = 1
                    Form4.MS5.Col = 1
                    MS3.Col = 1
                    Form4.MS5.Text = Form4.MS4.Text
                    ' Val reads only a period as the decimal point, so "12,5" is rewritten to
                    ' "12.5". Without this, Val would return 12.
                    ipos = InStr(1, Form4.MS5.Text, ",", vbTextCompare)
                    If ipos > 0 Then Form4.MS5.Text = Microsoft.VisualBasic.Left(Form4.MS5.Text, ipos - 1) + "." + Microsoft.VisualBasic.Right(Form4.MS5.Text, Len(Form4.MS5.Text) - ipos)
                    Form4.MS4.Col = 2
                    Form4.MS5.Col = 2
                    MS3.Col = 2
                    Form4.MS5.Text = MS3.Text
                Next irow
                sumAbsM = 0
                sumMS = 0
                sumM = 0
                ' The same |M|-weighted average as the MS3 branch, now over the assembled MS5
                ' rows.
                For irow = 1 To Form4.MS5.Rows - 1
                    Form4.MS5.Row = irow
                    Form4.MS5.Col = 1
                    momTab = Val(Form4.MS5.Text)
                    Form4.MS5.Col = 2
                    sTab = Val(Form4.MS5.Text)
                    sumAbsM = sumAbsM + Abs(momTab)
                    sumM = sumM + momTab
                    sumMS = sumMS + Abs(momTab) * sTab
                Next irow
                If sumAbsM <> 0 Then
                    scoef = sumMS / sumAbsM
                Else
                    scoef = 0
                End If
                If kot = 1 Then sprogib = sprogib & vbCrLf & vbCrLf & "Cредневзвешенное значение коэффициента S:" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "S = " + VB6.Format(scoef, "0.0################") & vbCrLf
            End If
        Else
            ' For ktipras 1 and 2, S is fixed at 5/48 ≈ 0.1041667 and sumM stays 0, so isign never
            ' becomes −1 from the table.
            scoef = 5 / 48
            If kot = 1 Then sprogib = sprogib & vbCrLf & vbCrLf & "Значение коэффициента S:" & vbCrLf
            If kot = 1 Then sprogib = sprogib & "S = " + VB6.Format(scoef, "0.0################") & vbCrLf
        End If
        If ktipras = 0 Then
            ' For ktipras = 0 the span field is multiplied by 1000, e.g. 6 → 6000. The result is
            ' used as millimetres in the deflection and the fult limits.
            lspan = Val(Text1(2).Text) * 1000
        Else
            If ktipras = 1 Then lspan = Val(Fm4.Text3(6).Text)
            If ktipras = 2 Then lspan = Val(Fm4.Text3(8).Text)
        End If

        '---Окончательно прогиб---
        isign = 1
        ' With no support moments the simple formula f = S·L²·(1/r) is used, with L taken as
        ' lspan/10 and the product ×10 to report millimetres. Example: S = 5/48, lspan = 6000,
        ' curv = 1e-5 gives 0.1042·360000·1e-5·10 ≈ 3.75 mm.
        If mRightAll = 0 And mLeftAll = 0 Then
            ' The sign is flipped for itrm = 2 with Toolbar3 button 6 checked, or itrm = 1 with it
            ' unchecked. A negative f here is later treated as an upward deflection.
            If itrm = 2 And _Toolbar3_Button6.Checked = True Then isign = -1 ' Эпюра от полезной нагрузки незагружающая
            If itrm = 1 And _Toolbar3_Button6.Checked = False Then isign = -1
            If kot = 1 Then sprogib = sprogib & "Вычисляем прогиб:" & vbCrLf
            ' Text5 receives these lines whether or not kot = 1.
            Text5.Text = Text5.Text & "Вычисляем прогиб:" & vbCrLf

            fprog = scoef * (lspan / 10) ^ 2 * curv * 10 * isign
            If kot = 1 And isign = 1 Then sprogib = sprogib & "f = S*L*L*(1/r) = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            If kot = 1 And isign = -1 Then sprogib = sprogib & "f = -S*L*L*(1/r) = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            If isign = 1 Then Text5.Text = Text5.Text & "f = S*L*L*(1/r) = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            If isign = -1 Then Text5.Text = Text5.Text & "f = -S*L*L*(1/r) = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf

            ' Only for ikons ≠ 0 and iop9 = 6 or 12 is a rotation term added. iop9 = 6 uses span
            ' index 7 and row 1 or 3 of qrmax. Otherwise the index is 7 + Combo6.SelectedIndex,
            ' and the negated moment comes from row 2 or 4.
            If ikons <> 0 And (iop9 = 6 Or iop9 = 12) Then

                If iop9 = 6 Then
                    If erfref.Checked = True Then
                        mcons = qrmax(7, 1)
                    Else
                        mcons = qrmax(7, 3)
                    End If
                    lcons = Val(st12(2, 7))
                    ispan = 7
                Else
                    If erfref.Checked = True Then
                        mcons = -qrmax(7 + Combo6.SelectedIndex, 2)
                    Else
                        mcons = -qrmax(7 + Combo6.SelectedIndex, 4)
                    End If
                    lcons = Val(st12(2, 7 + Combo6.SelectedIndex))
                    ispan = 7 + Combo6.SelectedIndex
                End If
                ' fiRot collects terms of the form moment·l³/6, then subtracts load terms (q·l⁴/24
                ' for distributed, P·(l − a)³/6 for point, M·(l − a)²/2 for moment loads). At the
                ' end it is divided by E·I·l.
                fiRot = mcons * lcons ^ 3 / 6
                If Check2(0).Checked = True Then
                    ' This term uses the dimensions of span ispan from st12.
                    fiRot -= 2.75 * Val(st12(0, ispan)) * Val(st12(1, ispan)) * lcons ^ 4 / 24
                End If
                ' Row 0 of st13 is always subtracted. Row 1 counts only with erfref, so it takes
                ' part only in the all-loads case.
                qval = Val(st13(0, ispan))
                fiRot -= qval * lcons ^ 4 / 24
                qval = Val(st13(1, ispan))
                If erfref.Checked = True Then
                    fiRot -= qval * lcons ^ 4 / 24
                End If
                ' Rows 6, 2 and 4 enter at half value, always. Rows 7, 3 and 5 enter at half value
                ' only with erfref.
                qval = Val(st13(6, ispan)) + Val(st13(2, ispan)) + Val(st13(4, ispan))
                fiRot -= qval / 2 * lcons ^ 4 / 24
                qval = Val(st13(7, ispan)) + Val(st13(3, ispan)) + Val(st13(5, ispan))
                If erfref.Checked = True Then
                    fiRot -= qval / 2 * lcons ^ 4 / 24
                End If
                ' The loop stops at Rows − 2, skipping the header and the last grid row. Each row
                ' gives value, start, length and a type: type 0 always counts, type 1 only with
                ' erfref. For iop9 = 12 the start is measured from the other end.
                For iload = 1 To formq.MS6(ispan).Rows - 2
                    formq.MS6(ispan).Row = iload

                    formq.MS6(ispan).Col = 1
                    qval = Val(formq.MS6(ispan).Text)
                    formq.MS6(ispan).Col = 2
                    qpos = Val(formq.MS6(ispan).Text)
                    formq.MS6(ispan).Col = 3
                    qlen = Val(formq.MS6(ispan).Text)
                    formq.MS6(ispan).Col = 4
                    qtype = Val(formq.MS6(ispan).Text)
                    If iop9 = 12 Then
                        qpos = lcons - qpos
                    End If
                    If qtype = 0 Then
                        ' A patch load is the difference of two quartic terms, one for the patch
                        ' start and one for its end. Example with l = 200, a = 50, c = 100:
                        ' q·(150⁴ − 50⁴)/24.
                        fiRot -= qval * (lcons - qpos) ^ 4 / 24
                        fiRot += qval * (lcons - qpos - qlen) ^ 4 / 24
                    End If
                    If qtype = 1 And erfref.Checked = True Then
                        fiRot -= qval * (lcons - qpos) ^ 4 / 24
                        fiRot += qval * (lcons - qpos - qlen) ^ 4 / 24
                    End If
                Next iload
                ' Point loads from MS1 follow the same row range, type rule and mirroring, with a
                ' cubic term.
                For iload = 1 To formq.MS1(ispan).Rows - 2
                    formq.MS1(ispan).Row = iload
                    formq.MS1(ispan).Col = 1
                    qval = Val(formq.MS1(ispan).Text)
                    formq.MS1(ispan).Col = 2
                    qpos = Val(formq.MS1(ispan).Text)
                    formq.MS1(ispan).Col = 3
                    qtype = Val(formq.MS1(ispan).Text)
                    If iop9 = 12 Then
                        qpos = lcons - qpos
                    End If
                    If qtype = 0 Then
                        fiRot -= qval * (lcons - qpos) ^ 3 / 6
                    End If
                    If qtype = 1 And erfref.Checked = True Then
                        fiRot -= qval * (lcons - qpos) ^ 3 / 6
                    End If
                Next iload
                ' Moments from MS4 also change sign when mirrored for iop9 = 12 and are added with
                ' a squared arm.
                For iload = 1 To formq.MS4(ispan).Rows - 2
                    formq.MS4(ispan).Row = iload
                    formq.MS4(ispan).Col = 1
                    qval = Val(formq.MS4(ispan).Text)
                    formq.MS4(ispan).Col = 2
                    qpos = Val(formq.MS4(ispan).Text)
                    formq.MS4(ispan).Col = 3
                    qtype = Val(formq.MS4(ispan).Text)
                    If iop9 = 12 Then
                        qpos = lcons - qpos
                        qval = -qval
                    End If
                    If qtype = 0 Then
                        fiRot += qval * (lcons - qpos) ^ 2 / 2
                    End If
                    If qtype = 1 And erfref.Checked = True Then
                        fiRot += qval * (lcons - qpos) ^ 2 / 2
                    End If
                Next iload
                ' The divisor is Eb from Text20, times 10, times the rectangle inertia
                ' st12(1)·st12(0)³/12, times lcons. Example: b = 20 and h = 40 give I = 106666.7.
                ' A zero lcons or empty dimension makes this Infinity or NaN.
                fiRot = fiRot / Val(Text20.Text) / 10 / (Val(st12(1, ispan)) * Val(st12(0, ispan)) ^ 3 / 12) / lcons
                If kot = 1 Then sprogib = sprogib & "Угол поворота опоры консоли без учета нагрузки на консоли Ф = " + VB6.Format(fiRot, "0.0000000000#") + "рад" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Дополнительный прогиб консоли от поворота сечения на опоре:" & vbCrLf
                ' The rotation is turned into a tip offset over the full span. Example: fiRot =
                ' 0.001 and lspan = 6000 give f' ≈ −6.0 mm, which is added to f.
                fadd = -lspan * Tan(fiRot)
                If kot = 1 Then sprogib = sprogib & "f' = -L*tg(ф) = " + VB6.Format(fadd, "0.0#") + "мм" & vbCrLf
                If kot = 1 Then sprogib = sprogib & "Окончательный прогиб:" & vbCrLf
                fprog = fprog + fadd
                If kot = 1 Then sprogib = sprogib & "f = f+f' = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            End If
        Else
            ' With support moments, the sign comes only from sumM. It is negative only when the
            ' ktipras = 0 table sums below zero.
            If sumM < 0 Then isign = -1
            If kot = 1 Then sprogib = sprogib & "Вычисляем прогиб:" & vbCrLf
            Text5.Text = Text5.Text & "Вычисляем прогиб:" & vbCrLf

            ' The midspan term S·(1/r) is reduced by the average support curvature times (1/8 −
            ' S). Example: S = 5/48 makes 1/8 − S = 1/48. With curv = 1e-5 and curvL = curvR =
            ' 8e-6 the bracket is 8.75e-7, giving 8.75e-7·360000·10 = 3.15 mm.
            fprog = (curv * scoef - 1 / 2 * (curvL + curvR) * (0.125 - scoef)) * (lspan / 10) ^ 2 * 10 * isign
            If kot = 1 And isign = 1 Then sprogib = sprogib & "f = ((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            If kot = 1 And isign = -1 Then sprogib = sprogib & "f = -((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            ' In this case Text5 receives the formula line only when kot = 1, unlike the simple
            ' case.
            If kot = 1 And isign = 1 Then Text5.Text = Text5.Text & "f = ((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf
            If kot = 1 And isign = -1 Then Text5.Text = Text5.Text & "f = -((1/r)*S-0.5*((1/rl)+(1/rr))*(1/8-S))*L*L = " + VB6.Format(fprog, "0.0#") + "мм" & vbCrLf


        End If
        ' The previous Text25 value is read back with its comma made a period. Val stops at the
        ' unit text, so "3,7 мм" yields 3.7.
        stext = Text25.Text
        ipos = InStr(1, stext, ",", vbTextCompare)
        If ipos > 0 Then stext = (Microsoft.VisualBasic.Left(stext, (ipos - 1))) + "." + (Microsoft.VisualBasic.Right(stext, Len(stext) - ipos))
        ' This keeps the larger deflection across repeated calls. If the stored |value| exceeds
        ' |fprog|, or the new result would be zeroed, the report saved at the start is restored
        ' and Text25 keeps its value and colour. Otherwise the new result is shown and checked.
        If imntop = 1 And (Text25.Text <> "---") And (Abs(Val(stext)) > Abs(fprog) Or (isign = 1 And fprog < 0)) Then
            ' The earlier report replaces the one just built. Text25 and its colour stay as they
            ' were.
            sprogib = sprev
        Else

            ' A positive-sign result that came out negative is shown as zero, the report is
            ' dropped, and Text25 gets a fixed background colour.
            If isign = 1 And fprog < 0 Then
                fprog = 0
                sprogib = ""
                Text25.BackColor = ColorTranslator.FromOle(&HFFFFC0)
            End If

            ' One decimal and the " мм" suffix are written here, and that text is what the next
            ' call reads back as the stored value.
            Text25.Text = VB6.Format(fprog, "0.0") & " мм"


            ' The limit is lspan over the chosen ratio, e.g. 6000 / 250 = 24 mm, or the value
            ' typed into fzad1. Later checked options win, and with none checked fDop stays 0.
            If f120.Checked = True Then fDop = lspan / 120
            If f150.Checked = True Then fDop = lspan / 150
            If f200.Checked = True Then fDop = lspan / 200
            If f250.Checked = True Then fDop = lspan / 250
            If f300.Checked = True Then fDop = lspan / 300
            If f400.Checked = True Then fDop = lspan / 400
            If f500.Checked = True Then fDop = lspan / 500
            If fzad.Checked = True Then fDop = Val(fzad1.Text)
            If kot = 1 Then sprogib = sprogib & "Максимально допустимый прогиб fult = " + VB6.Format(fDop, "0.0#") + "мм" & vbCrLf
            Text5.Text = Text5.Text & "Максимально допустимый прогиб fult = " + VB6.Format(fDop, "0.0#") + "мм" & vbCrLf
            ' The absolute value is compared, so upward and downward deflections meet the same
            ' limit. Red marks an excess and Lime a pass.
            If Abs(fprog) > fDop Then
                Text25.BackColor = Color.Red
                If kot = 1 Then sprogib = sprogib & "Превышено значение допустимого прогиба !" & vbCrLf
                Text5.Text = Text5.Text & "Превышено значение допустимого прогиба !" & vbCrLf
                ' In VB, And binds tighter than Or. Text5's background changes only when hrthdcd
                ' is checked and either errtg is checked with kerrtg 3 or −1, or kpod = 1.
                If errtg.Checked = True And (kerrtg = 3) And hrthdcd.Checked = True Or errtg.Checked = True And (kerrtg = -1) And hrthdcd.Checked = True Or kpod = 1 And hrthdcd.Checked = True Then Text5.BackColor = ColorTranslator.FromOle(&HFF)
            Else : Text25.BackColor = Color.Lime
            End If
        End If
    End Sub
End Class
End Namespace
