' Validates the beam design form's input before a calculation and stops at the first rule that
' fails. proverka runs through its checks in a fixed order: load factor, analysis modes,
' reinforcement counts and spacing, bar and stirrup data in check mode, and flange geometry when a
' flanged section is selected. Each failure shows a message and jumps to the shared pokor1 block,
' which may call obmen and then sets kprov to 1. The kpod flag carries a batch state: a value of 1
' is turned into an error code, and some messages are shown only when kpod is not 1.
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Option6 and Option4 are read only in the pokor1 block, where either one being checked
    ''' decides whether obmen runs for a section with krs of 1 or 2.
    ''' </summary>
    Public WithEvents Option6 As System.Windows.Forms.RadioButton
    Public WithEvents Option4 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Returns normally when every check passes, leaving kprov unchanged. Any failed check ends at
    ''' pokor1 instead. The shared failure rule is that kpod is turned from 1 into -1, or -4 for the
    ''' minimum bar count rule, and any other kpod value is left as it was.
    ''' </summary>
    Private Sub proverka()
        ' When iogne is 3 the sub skips every check and also skips pokor1, so neither kprov nor
        ' kpod is touched.
        If iogne = 3 Then Exit Sub

        ' The slab element is refused under the cantilever scheme (krs above 2 with ktr 0). A zero
        ' long-term load factor in Text1(28) is refused next. The ElseIf makes only the first of
        ' the two reachable on one call.
        If krs > 2 And ktr = 0 And Command4.Text = "Плита" And efr.Checked Then
            MsgBox("При консольной схеме расчет элемента 'Плита' недопустим!", MsgBoxStyle.Critical, "Расчет")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf Val(Text1(28).Text) = 0 Then
            MsgBox("Коэффициент длительной части должен быть больше 0 !", MsgBoxStyle.Exclamation, "Нагрузки")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        End If

        ' Negative factors get past the zero test above and are clamped here to 0.001, so later
        ' code never sees a value of zero or below.
        If Val(Text1(28).Text) < 0 Then Text1(28).Text = "0.001"

        ' The Rsw grade tag in Combo4 must fit the stirrup diameter index: A-III6-8 is rejected
        ' when kchp is above 2, and A-III10-40 is rejected when kchp is 2 or less. InStr > 1 means
        ' the tag is matched only when it appears after the first character.
        If efr.Checked And efrf1.Checked And kchp > 2 And InStr(Combo4.Text, "(A-III6-8)") > 1 Then
            MsgBox("Для заданного диаметра некоректно задано выбрано значение Rsw!", MsgBoxStyle.Critical, "Расчет поперечки")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf efr.Checked And efrf1.Checked And kchp <= 2 And InStr(Combo4.Text, "(A-III10-40)") > 1 Then
            MsgBox("Для заданного диаметра некоректно задано выбрано значение Rsw!", MsgBoxStyle.Critical, "Расчет поперечки")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf Not dfr.Checked And Not efr.Checked Then
            MsgBox("Пользователем все режима расчета отключены !", MsgBoxStyle.Critical, "Расчет")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf Val(Text1(1).Text) > 0.15 And (Val(ksst.Text) = 1 Or Val(krst.Text) = 1) And Not kdm.Checked And dfr.Checked Then
            If kpod <> 1 Then MsgBox("Согласно требованию п.10.3.9 СП63.13330.2012 минимальное количество стержней продольной арматуры при заданной ширине сечения 2шт.!", MsgBoxStyle.Critical, "Исходные данные")
            If kpod = 1 Then kpod = -4
            GoTo pokor1
        End If

        If Not dfr.Checked And efrf.Checked And Val(kst4.Text) = 0 Then
            MsgBox("В режиме подбора поперечки и отключенном расчете продольного армирования необходимо задать МАХ количество поперечных стержней!", MsgBoxStyle.Critical, "Поперечка")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf arz.Checked And dfr.Checked And Val(ksst.Text) <> Val(krst.Text) And hkdj.Checked And ergr.Checked Then
            MsgBox("При заданном зеркальном армировании заданное количество верхних и нижних стержней должно совпадать!", MsgBoxStyle.Exclamation, "Зеркальное армирование")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf efrf1.Checked And Val(shh.Text) = 0 And efr.Checked Then
            MsgBox("В режиме проверки поперечного армирования необходимо задать шаг хомутов!", MsgBoxStyle.Exclamation, "Поперечка")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        End If


        ' These are warnings only, and they do not jump to pokor1. The kst3 > 0 test guards the
        ' two divisions. For example, ksst = 2 and kst3 = 5 gives 0.4 < 0.5, so the warning is
        ' shown.
        If dfr.Checked And efr.Checked And Val(kst3.Text) > 0 And errtg.Checked And kpod <> 1 Then
            If Val(ksst.Text) / Val(kst3.Text) < 0.5 And ksst.Enabled Then MsgBox("Внимание! Заданное количество стержней поперечной арматуры более чем в два раза превысило заданное число верхних стержней !", MsgBoxStyle.Information, "Поперечка")
            If Val(krst.Text) / Val(kst3.Text) < 0.5 Then MsgBox("Внимание! Заданное количество стержней поперечной арматуры более чем в два раза превысило заданное число нижних стержней !", MsgBoxStyle.Information, "Поперечка")
        End If

        ' Longitudinal bar spacing limits are chosen by height and ktra, and checking jdhue skips
        ' all three. At height 0.15 or less the limit is 200. Above 0.15 the limit is 400 (ktra 0)
        ' or 300 (ktra 1), and also 1.5·h·1000. For example, h = 0.3 gives 450, so 400 governs. In
        ' kpod = 1 mode these failures colour Text5 red and leave kpod unchanged.
        If Val(Text1(0).Text) <= 0.15 And (Val(shp1.Text) > 200 Or Val(shp.Text) > 200) And Not jdhue.Checked And dfr.Checked Then
            If kpod <> 1 Then MsgBox("Согласно требованию п.10.3.8 СП63.13330.2012 максимально допустимый шаг продольной арматуры при заданной высоте сечения не должен превышать 200мм!", MsgBoxStyle.Critical, "Исходные данные - " + ssoob)
            If kpod = 1 Then Text5.BackColor = System.Drawing.Color.Red
            GoTo pokor1
        ElseIf Val(Text1(0).Text) > 0.15 And ktra = 0 And (Val(shp1.Text) > 400 Or Val(shp.Text) > 400 Or Val(shp.Text) > Val(Text1(0).Text) * 1000 * 1.5 Or Val(shp1.Text) > Val(Text1(0).Text) * 1000 * 1.5) And Not jdhue.Checked And dfr.Checked Then
            If kpod <> 1 Then MsgBox("Согласно требованию п.10.3.8 СП63.13330.2012 максимально допустимый шаг продольной арматуры при заданной высоте сечения не должен превышать 400мм и 1.5*h!", MsgBoxStyle.Critical, "Исходные данные - " + ssoob)
            If kpod = 1 Then Text5.BackColor = System.Drawing.Color.Red
            GoTo pokor1
        ElseIf Val(Text1(0).Text) > 0.15 And ktra = 1 And (Val(shp1.Text) > 300 Or Val(shp.Text) > 300 Or Val(shp.Text) > Val(Text1(0).Text) * 1000 * 1.5 Or Val(shp1.Text) > Val(Text1(0).Text) * 1000 * 1.5) And Not jdhue.Checked And dfr.Checked Then
            If kpod <> 1 Then MsgBox("Согласно требованию п.Л.5.5 СП63.13330.2012 максимально допустимый шаг продольной арматуры при заданной высоте сечения не должен превышать 300мм и 1.5*h!", MsgBoxStyle.Critical, "Исходные данные - " + ssoob)
            If kpod = 1 Then Text5.BackColor = System.Drawing.Color.Red
            GoTo pokor1
        ElseIf ((kchs < 4 And kchs <> -1) Or (kchr < 4 And kchr <> -1)) And InStr(Combo3.Text, "(A-III10-40)") > 1 And errtg.Checked And dfr.Checked Then
            MsgBox("Заданное значение Rs и Rsc относится к арматуре диаметром, начиная с 10мм. Измените диаметр или значения Rs и Rsc !", MsgBoxStyle.Critical, "Исходные данные")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        End If

        ' Check-mode rules for longitudinal bars, skipped when kot is 4. One branch covers
        ' sections where ktr is 1 or krs is 0 or above 2: tension data is always required, and
        ' compressed data is required only when hkdj is checked. The other branch covers ktr 0
        ' with krs 1 or 2: both diameters and both spacings are required.
        If errtg.Checked And dfr.Checked And kot <> 4 Then
            If (ktr = 1 Or krs = 0 Or krs > 2) And Not hkdj.Checked And kchr = -1 Then
                MsgBox("В режиме проверки необходимо задать диаметр растянутой арматуры !", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf (ktr = 1 Or krs = 0 Or krs > 2) And hkdj.Checked And kchs = -1 Then
                MsgBox("В режиме проверки необходимо задать диаметр сжатой арматуры или отменить ее установку!", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf (ktr = 1 Or krs = 0 Or krs > 2) And Not hkdj.Checked And kchs <> -1 Then
                MsgBox("В режиме проверки необходимо при заданной верхней и нижней арматуре разрешить установку сжатой арматуры!", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf ktr = 0 And (krs = 1 Or krs = 2) And (kchr = -1 Or kchs = -1) Then
                MsgBox("В режиме проверки необходимо задать диаметр продольной арматуры !", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf (ktr = 1 Or krs = 0 Or krs > 2) And Not hkdj.Checked And Val(shp.Text) = 0 Then
                MsgBox("В режиме проверки необходимо задать шаг растянутой арматуры !", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf (ktr = 1 Or krs = 0 Or krs > 2) And hkdj.Checked And Val(shp1.Text) = 0 Then
                MsgBox("В режиме проверки необходимо задать шаг сжатой арматуры !", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            ElseIf ktr = 0 And (krs = 1 Or krs = 2) And (Val(shp.Text) = 0 Or Val(shp1.Text) = 0) Then
                MsgBox("В режиме проверки необходимо задать шаг продольной арматуры !", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            End If
        End If

        ' Stirrup check mode (efrf1 with efr) needs a stirrup diameter index, a spacing and a
        ' transverse bar count. The spacing test here is reached only if the earlier shh check did
        ' not already fire.
        If efrf1.Checked And kchp = -1 And efr.Checked Then
            MsgBox("В режиме проверки необходимо задать диаметр хомутов!", MsgBoxStyle.Critical, "Исходные данные")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf efrf1.Checked And efr.Checked And Val(shh.Text) = 0 Then
            MsgBox("В режиме проверки необходимо задать шаг хомутов!", MsgBoxStyle.Critical, "Исходные данные")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        ElseIf efrf1.Checked And efr.Checked And Val(kst3.Text) = 0 Then
            MsgBox("В режиме проверки необходимо задать количество поперечных стержней  в сечении!", MsgBoxStyle.Critical, "Исходные данные")
            If kpod = 1 Then kpod = -1
            GoTo pokor1
        End If

        ' Flange checks run only when toolbar button 1 is not checked. dvut is called before any
        ' of jb, jh0, jh1, jhf or jb_ are tested. Button 2 tests both flanges, button 4 only the
        ' bottom one, and button 3 adds the top flange overhang rules.
        If Not _Toolbar4_Button1.Checked Then
            Call dvut()
            If _Toolbar4_Button2.Checked Then
                ' Flange width jb is compared with the web width scaled by 100. For example, a
                ' width of 0.2 gives 20, so jb must be above 20.
                If jb <= Val(Text1(1).Text) * 100 Then
                    MsgBox("Неверная ширина нижней полки.", MsgBoxStyle.Critical, "Исходные данные")
                    If kpod = 1 Then kpod = -1
                    GoTo pokor1
                End If
                If jh1 = 0 Or jh0 = 0 Then
                    MsgBox("Неверная высота нижней полки.", MsgBoxStyle.Critical, "Исходные данные")
                    If kpod = 1 Then kpod = -1
                    GoTo pokor1
                End If
            End If
            If _Toolbar4_Button4.Checked Then
                If jb <= Val(Text1(1).Text) * 100 Then
                    MsgBox("Неверная ширина нижней полки.", MsgBoxStyle.Critical, "Исходные данные")
                    If kpod = 1 Then kpod = -1
                    GoTo pokor1
                End If
                If jh0 = 0 Or jh0 >= Val(Text1(0).Text) * 100 Then
                    MsgBox("Неверная высота нижней полки.", MsgBoxStyle.Critical, "Исходные данные")
                    If kpod = 1 Then kpod = -1
                    GoTo pokor1
                End If
            End If
            ' The top flange height must lie strictly between 0 and h·100. This test is skipped
            ' when button 4 is checked, because that layout has no top flange.
            If Not _Toolbar4_Button4.Checked And (jhf <= 0 Or jhf >= Val(Text1(0).Text) * 100) Then
                MsgBox("Неверная высота верхней полки.", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            End If

            If jb_ <= Val(Text1(1).Text) * 100 And Not _Toolbar4_Button4.Checked Then
                MsgBox("Неверная ширина верхней полки.", MsgBoxStyle.Critical, "Исходные данные")
                If kpod = 1 Then kpod = -1
                GoTo pokor1
            End If

            ' Checking hdurr1 turns off the overhang rules. Overhang is (jb − b·100)/2. For
            ' example, b = 0.2 and jb = 60 give 20, which must not exceed span·100/6 (span 6 gives
            ' 100). With h = 0.5 (50), a flange of 5 or more allows 6·jh1, a flange from 2.5 up to
            ' 5 allows 3·jh1, and a flange below 2.5 is rejected.
            If Not hdurr1.Checked Then
                If _Toolbar4_Button2.Checked Or _Toolbar4_Button4.Checked Then

                    If (jb - Val(Text1(1).Text) * 100) / 2 > Val(Text1(2).Text) * 100 / 6 Then
                        MsgBox("Свес нижней полки не должен превышать 1/6 пролета балки, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If
                    If (jb - Val(Text1(1).Text) * 100) / 2 > jh1 * 6 And jh1 >= 0.1 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Свес нижней полки не должен превышать 6*h1, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If
                    If (jb - Val(Text1(1).Text) * 100) / 2 > jh1 * 3 And jh1 >= 0.05 * Val(Text1(0).Text) * 100 And jh1 < 0.1 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Свес нижней полки не должен превышать 3*h1, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If

                    If jh1 < 0.05 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Недостаточная высота нижней полки, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If

                    ' The bar axis distance in Text1(20) must be no more than half the bottom
                    ' flange height.
                    If jh1 < 2 * Val(Text1(20).Text) Then
                        MsgBox("Расстояние до оси стержней нижней арматуры превышает значение 0.5*h1.", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If

                End If
            End If

            If Not hdurr1.Checked Then
                If _Toolbar4_Button2.Checked Or _Toolbar4_Button3.Checked Then

                    If (jb_ - Val(Text1(1).Text) * 100) / 2 > Val(Text1(2).Text) * 100 / 6 Then
                        MsgBox("Свес верхней полки не должен превышать 1/6 пролета балки, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If
                    If (jb_ - Val(Text1(1).Text) * 100) / 2 > jhf * 6 And jhf >= 0.1 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Свес верхней полки не должен превышать 6*hf, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If
                    If (jb_ - Val(Text1(1).Text) * 100) / 2 > jhf * 3 And jhf >= 0.05 * Val(Text1(0).Text) * 100 And jhf < 0.1 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Свес верхней полки не должен превышать 3*hf, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If

                    If jhf < 0.05 * Val(Text1(0).Text) * 100 Then
                        MsgBox("Недостаточная высота верхней полки, требование СП63 п.8.1.11в", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If
                    ' The same half-height rule is applied to the top flange, using the distance
                    ' in Text1(25).
                    If jhf < 2 * Val(Text1(25).Text) Then
                        MsgBox("Расстояние до оси стержней нижней арматуры превышает значение 0.5*hf.", MsgBoxStyle.Critical, "Исходные данные")
                        If kpod = 1 Then kpod = -1
                        GoTo pokor1
                    End If

                End If
            End If


        End If

        ' Successful validation leaves here, so the code below runs only after a failed check.
        Exit Sub

pokor1:

        'проверка хомутов только для прямоуг сечения
        If krs > 2 And ktr = 0 Then Call obmen()
        ' obmen runs for krs above 2 with ktr 0, or for krs of 1 or 2 with ktr 0 when Option4 or
        ' Option6 is checked. Both conditions can be true on one call only if krs is 1 or 2 and
        ' above 2 at once, so at most one call happens.
        If (Option4.Checked Or Option6.Checked) And (krs = 2 Or krs = 1) And ktr = 0 Then Call obmen()


        ' kprov = 1 is set only on this failure path, and callers can read it to see that
        ' validation stopped the calculation.
        kprov = 1
    End Sub


End Class
End Namespace
