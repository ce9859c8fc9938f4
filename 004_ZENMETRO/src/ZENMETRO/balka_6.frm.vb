' Checks whether a concrete beam or slab section can carry shear without calculated transverse
' reinforcement. qqqw reads shared form fields (qmax, q, q55, qh0, qb, qrbt, qfn22 and the flags
' ktr, krs, kot) and input controls, writes short results to Text5 and, when kot is 1, a detailed
' trace to Form3.R1. It also puts a utilisation ratio with a red, yellow or green background into
' Text8(3). Control runs through a quick upper-bound check, then either a user-given projection C
' and force (ktr = 1 with Op6(0) checked) or a C chosen from h0 and the span, and ends at labels
' that set konstr to 1 only when a check passed. Because q, q55 and q11 are fields divided by 100
' in place, the routine expects kg/m on entry and leaves kg/cm behind, so a second call would
' scale them again.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form
#Region "Upravlenie armaturoy"
    Private Sub qqqw()
        Dim qch As Double
        Dim qxx As Double
        Dim qxu As Double
        ' Qmax and the force at h0 from the support are printed for every case except a slab whose
        ' qx is exactly 1.
        If (Strings.Left(ssoob, 5) <> "Плита") Or (qx <> 1 And Strings.Left(ssoob, 5) = "Плита") Then
            Text5.Text = Text5.Text + "MAX поперечная сила на опоре Qmax, кг - " + Str(Int(qx * 1000) / 1000) + Chr(13) + Chr(10)
            ' The detailed report is written only when kot is 1, Combo1(1) is hidden and the
            ' program was started with no command-line argument.
            If kot = 1 And Combo1(1).Visible = False And Command() = "" Then
                Form3.R1.Text = Form3.R1.Text + Chr(13) + Chr(10) + "MAX поперечная сила на опоре Qmax, кг - " + Str(Int(qx * 1000) / 1000) + Chr(13) + Chr(10)
            End If
            ' Started with the argument "wall", the force at h0 is left out of the short result.
            If Command() <> "wall" Then
                Text5.Text = Text5.Text + "МАХ поперечная сила на расстоянии" + Chr(13) + Chr(10) + " не менее h0 от опоры, кг - " + Str(Int(qxop * 1000) / 1000) + Chr(13) + Chr(10)
            End If
            If kot = 1 And Combo1(1).Visible = False And Command() = "" Then
                Form3.R1.Text = Form3.R1.Text + "МАХ поперечная сила на расстоянии не менее h0 от опоры, кг - " + Str(Int(qxop * 1000) / 1000) + Chr(13) + Chr(10)
            End If
        End If
        ' qxop is made positive only after printing, so the report shows its sign while later uses
        ' see the magnitude.
        qxop = Math.Abs(qxop)
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text + Chr(13) + Chr(10)
        End If
        '-------------------------------------------------------------------------------
        If (ktr = 0 And krs <> 4) Or (ktr = 1 And Op6(1).Checked = True) Then
            Text5.Text = Text5.Text + "Нагрузка, кг/м: " + Str(Int(q * 1000) / 1000) + Chr(13) + Chr(10)
        End If
        ' With krs = 4 the load varies from q at the support to q55, and q is replaced by an
        ' average over the zone that governs shear, with q11 keeping the original support value.
        If ktr = 0 And krs = 4 Then
            Text5.Text = Text5.Text + "Нагрузка (q1/q2), кг/м: " + Str(Int(q * 1000) / 1000) + "/" + Str(Int(q55 * 1000) / 1000) + Chr(13) + Chr(10)
            Dim chmax As Double = 3 * qh0
            Dim klq As Double
            ' ql is compared in metres against chmax in cm, hence chmax / 100. When half the span
            ' fits inside 3*h0, q becomes the mean of q and the midspan value (q + q55)/2. For
            ' example, q = 1000 and q55 = 600 give ((1600*0.5) + 1000) * 0.5 = 900.
            If (ql / 2 <= chmax / 100) Then
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Вычисляем среднюю интенсивность нагрузки на участке L/2 от опоры" + Chr(13) + Chr(10)
                End If
                q11 = q
                q = ((q + q55) * 0.5 + q) * 0.5
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "q=((q1+q2)*0.5+q1)*0.5=" + VB6.Format(q, "0.0") + "кг/м" + Chr(13) + Chr(10)
                End If
                Text5.Text = Text5.Text + "Пересчет средней q=" + VB6.Format(q, "0.0") + "кг/м" + Chr(13) + Chr(10)
            Else
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Значение Cmax=3*h0=" + VB6.Format(chmax, "0.0") + "см" + Chr(13) + Chr(10)
                End If
                q11 = q
                ' Linear interpolation of the load at distance Cmax from the support. With h0 = 20
                ' cm, chmax = 60 cm = 0.6 m; ql = 6, q = 1000 and q55 = 600 give 0.6*(-400)/6 +
                ' 1000 = 960, and q then becomes (1000 + 960)/2 = 980.
                klq = chmax / 100 * (q55 - q) / ql + q
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Вычисляем значение q2' c привязкой Сmax от опоры" + Chr(13) + Chr(10)
                End If
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "q2'=Cmax*(q1-q2)/L+q=" + VB6.Format(klq, "0.0") + "кг/м" + Chr(13) + Chr(10)
                End If
                Text5.Text = Text5.Text + "q c привязкой Сmax от опоры " + VB6.Format(klq, "0.0") + "кг/м" + Chr(13) + Chr(10)
                q = (q11 + klq) / 2
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Вычисляем среднее значение q на участке Сmax" + Chr(13) + Chr(10)
                End If
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "q=(q1+q2')/2=" + VB6.Format(q, "0.0") + "кг/м" + Chr(13) + Chr(10)
                End If
                Text5.Text = Text5.Text + "Среднее значение q=(q1+q2')/2=" + VB6.Format(q, "0.0") + "кг/м" + Chr(13) + Chr(10)
            End If
        End If
        ' The loads go from kg/m to kg/cm so they match the cm-based section dimensions and
        ' strength used in the formulas below.
        q = q / 100
        q55 = q55 / 100
        q11 = q11 / 100
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text + Chr(13) + Chr(10)
            Form3.R1.Text = Form3.R1.Text + "[Расчет бетонного сечения согласно требований СП63.13330.2012 п.8.1.33]" + Chr(13) + Chr(10) + Chr(13) + Chr(10)
        End If
        ' With a user-given force the governing Qmax is read from Text1(16) instead of the
        ' computed value.
        If ktr = 1 Then
            qmax = Val(Text1(16).Text)
        End If
        '--------------------------------------------------------------------------------------------
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax < 2.5*Rbt*b*h0" + sfn2 + "=" + VB6.Format(2.5 * qrbt * qb * qh0 * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
        End If

        ' Upper bound on shear for the concrete section. qxx holds the utilisation ratio. For
        ' example, Rbt = 10.5, b = 20, h0 = 27 and qfn22 = 1 give a limit of 14175, so Qmax = 5000
        ' gives qxx ≈ 0.35. This first ratio is kept, and later checks only raise it.
        If (qmax < 2.5 * qrbt * qb * qh0 * qfn22) Then
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Условие выполняется" + Chr(13) + Chr(10)
            End If
            Text5.Text = Text5.Text + "Qmax < 2.5*Rbt*b*h0" + sfn2 + "=" + VB6.Format(2.5 * qrbt * qb * qh0 * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
            qxx = qmax / (2.5 * qrbt * qb * qh0 * qfn22)
        Else
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Условие не выполняется" + Chr(13) + Chr(10)
            End If
            Text5.Text = Text5.Text + "Qmax >= 2.5*Rbt*b*h0" + sfn2 + "=" + VB6.Format(2.5 * qrbt * qb * qh0 * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
            Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
            End If
            qxx = qmax / (2.5 * qrbt * qb * qh0 * qfn22)
            ' OLE colour 255 is red. On failure the ratio is shown and every later check is
            ' skipped, so konstr is not set.
            Text8(3).BackColor = ColorTranslator.FromOle(255)
            Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
            GoTo qqq11
        End If
        '-----------------------------------------------------------------------------------
        If ktr = 1 And Op6(0).Checked = True And (Command4.Text = "Балка" Or ivn = 1) Then
            qc = Val(Text1(27).Text)
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Задаем значение С = " + VB6.Format(qc, "0.0") + "см" + Chr(13) + Chr(10)
            End If
            If Command() <> "wall" Then
                Text5.Text = Text5.Text + "Заданное значение С=" + VB6.Format(qc, "0.0") + "см" + Chr(13) + Chr(10)
            End If
            ' C is capped at 3*h0, with a 0.001 tolerance so a value typed equal to 3*h0 is not
            ' flagged. kpod = 1 suppresses the message box, but the report still notes the cap.
            If qc > 3 * qh0 + 0.001 Then
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Так как С>3*h0 принимаем С = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + Chr(13) + Chr(10)
                End If
                Text5.Text = Text5.Text + "Так как С>3*h0 принимаем С = 3*h0 = " + VB6.Format(3 * qh0, "0.0") + "см" + Chr(13) + Chr(10)
                qc = 3 * qh0
                If (kpod <> 1) Then
                    MsgBox("Внимание значение С было уменьшено до 3*h0 - проверьте правильность заданного значения Q1", MsgBoxStyle.Information, "Расчет бетонного сечения без поперечки")
                End If
            End If
        End If
        '------------------------------
        If ktr = 1 And Op6(0).Checked = True And Command4.Text = "Плита" And irejrpl = 0 Then
            qc = Val(Text1(27).Text)
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Задаем значение С = " + VB6.Format(qc, "0.0") + "см" + Chr(13) + Chr(10)
            End If
            Text5.Text = Text5.Text + "Заданное значение С=" + VB6.Format(qc, "0.0") + "см" + Chr(13) + Chr(10)
            If qc > 2.4 * qh0 + 0.001 Then
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Так как С>2.4*h0 принимаем С = 2.4*h0 = " + VB6.Format(2.4 * qh0, "0.0") + "см" + Chr(13) + Chr(10)
                End If
                Text5.Text = Text5.Text + "Так как С>2.4*h0 принимаем С = 2.4*h0 = " + VB6.Format(2.4 * qh0, "0.0") + "см" + Chr(13) + Chr(10)
                qc = 2.4 * qh0
                If (kpod <> 1) Then
                    MsgBox("Внимание значение С было уменьшено до 2.4*h0 - проверьте правильность заданного значения Q", MsgBoxStyle.Information, "Расчет бетонного сечения без поперечки")
                End If
            End If
        End If
        '-------------------------------
        If ktr = 1 And Op6(0).Checked = True Then
            Dim tr As Short
            Dim stkr As String
            ' Each pass drops the first character. When the dropped character is "/", i is set to
            ' tr to end the loop, leaving stkr as the text after the first slash. For example,
            ' "60/3500" yields C = 60 and qras = 3500. With no slash, every character is stripped.
            stkr = Text1(27).Text
            tr = Len(stkr)
            Dim i As Short
            For i = 1 To tr
                If Strings.Left(stkr, 1) <> "/" Then
                    stkr = Strings.Right(stkr, Len(stkr) - 1)
                Else
                    stkr = Strings.Right(stkr, Len(stkr) - 1)
                    i = tr
                End If
            Next i
            qras = Val(stkr)
        Else
            GoTo qqq1
        End If
        '-------------------------------
        If qras = 0 Then
            MsgBox("Задано нулевое значение расчетной поперечной силы!", MsgBoxStyle.Critical, "Ошибка в исходных данных")
            GoTo qqq2
        End If
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text + "Расчетное значение силы в наклонном сечении с длиной проекции С от опоры Q=" + VB6.Format(qras, "0.0") + "кг" + Chr(13) + Chr(10)
        End If
        Text5.Text = Text5.Text + "Расчетное значение силы Q = " + VB6.Format(qras, "0.0") + "кг" + Chr(13) + Chr(10)
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text + "Проверяем по формуле 8.57 условие Q <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C=" + VB6.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг" + Chr(13) + Chr(10)
        End If
        ' Concrete shear capacity for the given C. With Rbt = 10.5, b = 20, h0 = 27, qfn22 = 1 and
        ' C = 81, it is 1.5*10.5*20*729/81 = 2835, so Q = 2000 passes with a ratio of about 0.71.
        If qras <= 1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc Then
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
            End If
            ' Started with "svaya", a pass clears the stirrup result selected by kcom (1 or 2).
            If Command() = "svaya" Then
                If kcom = 1 Then qsfactqsw1 = 0
                If kcom = 2 Then qsfactqsw2 = 0
            End If
            If Command() <> "wall" Then
                Text5.Text = Text5.Text + "Q <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C = " + VB6.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг" + Chr(13) + Chr(10)
            End If
            If Command() = "wall" Then
                Text5.Text = Text5.Text + "Q <= 0.5*Rbt*b*h0" + sfn2 + " = " + VB6.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг" + Chr(13) + Chr(10)
            End If
            If Command() <> "wall" Then
                Text5.Text = Text5.Text + "Поперечное армирование  по расчету не требуется" + Chr(13) + Chr(10)
            End If
            qxu = qras / (1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc)
            ' The displayed ratio is the larger of this one and the Qmax ratio from the first
            ' check. Up to 0.9 shows green (OLE 65280), and above 0.9 shows yellow (OLE 65535).
            If qxu > qxx Then
                qxx = qxu
            End If
            If qxx <= 0.9 Then
                Text8(3).BackColor = ColorTranslator.FromOle(65280)
            End If
            If qxx > 0.9 Then
                Text8(3).BackColor = ColorTranslator.FromOle(65535)
            End If
            Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
            GoTo qqq3
        Else
            ' On failure the ratio exceeds 1 and is shown in red. Control then goes to qqq2, so
            ' konstr stays unchanged.
            qxx = qras / (1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc)
            Text8(3).BackColor = ColorTranslator.FromOle(255)
            Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
            Text5.Text = Text5.Text + "Q > 1.5*Rbt*b*h0*h0" + sfn2 + "/C = " + VB6.Format(1.5 * qrbt * qb * qh0 * qh0 * qfn22 / qc, "0.0") + "кг" + Chr(13) + Chr(10)
            Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!" + Chr(13) + Chr(10)
            End If
        End If
        GoTo qqq2
' This point is reached when no user force is given. C is taken as 2.4*h0 for slabs or 3*h0 for
' beams, unless the span is shorter.
qqq1:
        '-------------------------------
        If Command4.Text = "Плита" Then
            '-----------------------------
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Проверяем условие q <= Rbt*b/6/0.64 = " + VB6.Format(qrbt * qb / 6 / 0.64 * 100, "0.0") + "кг/м" + Chr(13) + Chr(10)
            End If
            ' The distributed load is limited to Rbt*b/6/0.64 (in kg/cm; the report multiplies by
            ' 100 for kg/m). With Rbt = 10.5 and b = 20 that is 35/0.64 ≈ 54.7 kg/cm. Larger loads
            ' go to the square-root check.
            If q <= qrbt * qb / 6 / 0.64 Then
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Условие выполняется" + Chr(13) + Chr(10)
                End If
                ' C is 2.4*h0 when the span is at least that long, when Combo1(1) is shown, or when
                ' kfw is 9960. Text1(2) is in metres: x100 gives cm, and the report shows mm, hence
                ' x10 and x1000.
                If Val(Text1(2).Text) * 100 >= 2.4 * qh0 Or Combo1(1).Visible = True Or kfw = 9960 Then
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Принимаем С = 2.4*h0 = " + VB6.Format(2.4 * qh0 * 10, "0") + "мм" + Chr(13) + Chr(10)
                    End If
                    qch = 2.4 * qh0
                End If
                ' This test does not look at kfw. With kfw = 9960, a short span and Combo1(1)
                ' hidden, both blocks run and C ends up equal to the span.
                If Val(Text1(2).Text) * 100 < 2.4 * qh0 And Combo1(1).Visible = False Then
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Принимаем С = L = " + VB6.Format(Val(Text1(2).Text) * 1000, "0") + "мм" + Chr(13) + Chr(10)
                    End If
                    qch = Val(Text1(2).Text) * 100
                End If
                If kot = 1 Then


                    Form3.R1.Text = Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                End If
                ' The capacity adds the load carried over the projection C to the concrete term.
                ' For example, the 2835 concrete term with C = 81 cm and q = 10 kg/cm gives 2835 +
                ' 810 = 3645.
                If qmax <= 1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q Then
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                    End If
                    Text5.Text = Text5.Text + "Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                    Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                    ' The ratio uses the same total as the test, and the colour rules match the
                    ' user-given branch.
                    qxu = qmax / (1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q)
                    If qxu > qxx Then
                        qxx = qxu
                    End If
                    If qxx <= 0.9 Then
                        Text8(3).BackColor = ColorTranslator.FromOle(65280)
                    End If
                    If qxx > 0.9 Then
                        Text8(3).BackColor = ColorTranslator.FromOle(65535)
                    End If
                    Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                    GoTo qqq3
                Else
                    qxx = qmax / (1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q)
                    Text8(3).BackColor = ColorTranslator.FromOle(255)
                    Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                    Text5.Text = Text5.Text + " Qmax > 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                    Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!" + Chr(13) + Chr(10)
                    End If
                End If
            Else
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Условие не выполняется" + Chr(13) + Chr(10)
                End If
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Проверяем условие Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                End If
                ' For heavier loads, the check uses sqrt(6*Rbt*b*h0^2*q) times qfn22. Rbt = 10.5,
                ' b = 20, h0 = 27 and q = 20 kg/cm give sqrt(18370800) ≈ 4286 kg.
                If qmax <= Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 Then
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                    End If
                    Text5.Text = Text5.Text + "Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                    Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                    ' Dividing twice equals dividing by the product of the root and qfn22, so the
                    ' ratio matches the tested bound.
                    qxu = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22
                    If qxu > qxx Then
                        qxx = qxu
                    End If
                    If qxx <= 0.9 Then
                        Text8(3).BackColor = ColorTranslator.FromOle(65280)
                    End If
                    If qxx > 0.9 Then
                        Text8(3).BackColor = ColorTranslator.FromOle(65535)
                    End If
                    Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                    GoTo qqq3
                Else
                    qxx = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22
                    Text8(3).BackColor = ColorTranslator.FromOle(255)
                    Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                    Text5.Text = Text5.Text + "Qmax > корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                    Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!" + Chr(13) + Chr(10)
                    End If
                End If
            End If
            '-----------------------------
        Else
            ' Beams and the ivn = 1 case follow the same pattern with 3*h0 and without the 0.64
            ' factor. If Command4 shows neither type and ivn is not 1, no check is made and konstr
            ' is left untouched.
            If Command4.Text = "Балка" Or ivn = 1 Then

                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Проверяем условие q <= Rbt*b/6 = " + VB6.Format(qrbt * qb / 6 * 100, "0.0") + "кг/м" + Chr(13) + Chr(10)
                End If
                ' Beam load limit: Rbt = 10.5 and b = 20 give 35 kg/cm, or 3500 kg/m as printed.
                If q <= qrbt * qb / 6 Then
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Условие выполняется" + Chr(13) + Chr(10)
                    End If
                    ' As in the slab branch, a visible Combo1(1) or kfw = 9960 forces C = 3*h0
                    ' even when the span is shorter.
                    If Val(Text1(2).Text) * 100 >= 3 * qh0 Or Combo1(1).Visible = True Or kfw = 9960 Then
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Принимаем С = 3*h0 = " + VB6.Format(3 * qh0 * 10, "0") + "мм" + Chr(13) + Chr(10)
                        End If
                        qch = 3 * qh0
                    End If
                    If Val(Text1(2).Text) * 100 < 3 * qh0 And Combo1(1).Visible = False Then
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Принимаем С = L = " + VB6.Format(Val(Text1(2).Text) * 1000, "0") + "мм" + Chr(13) + Chr(10)
                        End If
                        qch = Val(Text1(2).Text) * 100
                    End If
                    If kot = 1 Then

                        Form3.R1.Text = Form3.R1.Text + "Проверяем по формуле 8.57 условие Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                    End If

                    ' The capacity is the concrete term over C plus the load over C, the same form
                    ' as for slabs but with the beam's C.
                    If qmax <= 1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q Then
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                        End If
                        Text5.Text = Text5.Text + "Qmax <= 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                        qxu = qmax / (1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q)
                        If qxu > qxx Then
                            qxx = qxu
                        End If
                        If qxx <= 0.9 Then
                            Text8(3).BackColor = ColorTranslator.FromOle(65280)
                        End If
                        If qxx > 0.9 Then
                            Text8(3).BackColor = ColorTranslator.FromOle(65535)
                        End If
                        Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                        GoTo qqq3
                    Else
                        ' When the check fails, the ratio is above 1 and shown in red, and konstr
                        ' is not set.
                        qxx = qmax / (1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q)
                        Text8(3).BackColor = ColorTranslator.FromOle(255)
                        Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                        Text5.Text = Text5.Text + "Qmax > 1.5*Rbt*b*h0*h0" + sfn2 + "/C+C*q = " + VB6.Format(1.5 * qrbt * qb * qfn22 * qh0 ^ 2 / (qch) + qch * q, "0.0") + "кг" + Chr(13) + Chr(10)
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!" + Chr(13) + Chr(10)
                        End If
                    End If
                Else ' 8.57 >6
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Условие не выполняется" + Chr(13) + Chr(10)
                    End If
                    If kot = 1 Then
                        Form3.R1.Text = Form3.R1.Text + "Проверяем условие Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                    End If
                    ' This root-based bound applies when the beam load exceeds Rbt*b/6.
                    If qmax <= Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22 Then
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Проверка выполняется - поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                        End If
                        Text5.Text = Text5.Text + "Qmax <= корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету не требуется" + Chr(13) + Chr(10)
                        qxu = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22
                        If qxu > qxx Then
                            qxx = qxu
                        End If
                        If qxx <= 0.9 Then
                            Text8(3).BackColor = ColorTranslator.FromOle(65280)
                        End If
                        If qxx > 0.9 Then
                            Text8(3).BackColor = ColorTranslator.FromOle(65535)
                        End If
                        Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                        GoTo qqq3
                    Else
                        qxx = qmax / Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) / qfn22
                        Text8(3).BackColor = ColorTranslator.FromOle(255)
                        Text8(3).Text = "Qb:" + VB6.Format(qxx, "0.00")
                        Text5.Text = Text5.Text + "Qmax > корень(6*Rbt*b*h0*h0*q)" + sfn2 + " = " + VB6.Format(Math.Sqrt(6 * qrbt * qb * qh0 * qh0 * q) * qfn22, "0.0") + "кг" + Chr(13) + Chr(10)
                        Text5.Text = Text5.Text + "Поперечное армирование по расчету!" + Chr(13) + Chr(10)
                        If kot = 1 Then
                            Form3.R1.Text = Form3.R1.Text + "Проверка не выполняется - поперечное армирование по расчету!" + Chr(13) + Chr(10)
                        End If
                    End If
                End If
            End If
        End If
' Reached only by the jump taken when the first upper-bound check fails. It passes straight to the
' exit.
qqq11:
        GoTo qqq2
' Every passing check jumps here, so konstr = 1 marks that no calculated transverse reinforcement
' is needed.
qqq3:
        konstr = 1
' The common exit for failures, zero force and fall-through, where konstr keeps its earlier value.
qqq2:

    End Sub
#End Region

End Class
End Namespace
