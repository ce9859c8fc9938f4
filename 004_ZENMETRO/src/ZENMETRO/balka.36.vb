' Designs the reinforcement of a section for a support moment and a span moment, then checks it
' under shear force, all by driving the form's own calculation routine and its controls. modras
' first runs cmdrasch_Click for the larger of |qrmmax1| and qrmmax3 and stores the chosen bars and
' texts in locals. It then reruns for the other moment, keeps the larger result for each layer,
' and swaps top and bottom values back into place. Shared form fields carry the state: qrdv/qrdn
' diameters, qrkv/qrkn counts, qrshv1/qrshn1 spacings, kchs/kchr, and Text5.BackColor, where OLE
' red &HFF marks a failed calculation and sends control to chmq. Flags such as krpsh, kazk and
' kchzs are raised around the calls that need them, and chmq restores the menus and buttons on
' every normal exit.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in stages: moment design with optional deflection restarts, a final strength check,
    ''' shear design, then the common exit; progib, qqqq, chgip1, chgip, spro and chmq are the jump
    ''' targets between stages.
    ''' </summary>
    Private Sub modras()

        ' Расчет основного сечения
        Dim str100, str1, shvm, shnm, str2, str3, k1, s1 As String
        Dim zzh, zv, strf, stp, stpn, stpv, styk2, pnq, strx As String
        Dim txt3a, txt4a, txt6a, txt3b, txt4b, txt6b As String
        Dim still11, still12, still15, still16, still17 As String
        Dim sflag, scs, scr, kch, izv, i, kchs0, kchr0 As Short
        Dim rsar, rshn, sqrr, sr2, pi0, pi1, qmmax, qsr As Double
        Dim dv0, dn0, kv0, kn0, shv0, shn0 As Double
        ' crc3 holds the entry value of qrmmaxcrc3, so every pass through qqqq starts from the
        ' same number whatever a previous cmdrasch_Click pass left in that field.
        Dim crc3 As Double = qrmmaxcrc3

        ' Any runtime error jumps to q1, which shows a message and puts back what chmq restores.
        On Error GoTo q1

        kpaptr = 0
        kpaptr1 = 1

        If Text1(26).Visible = False Then
            Command1_Click(Command1, New System.EventArgs())
        End If

        ' Inputs and shh.Text are captured before any calculation; str100 is written back to shh
        ' both at chmq and in the error handler.
        shvm = Text1(17).Text
        shnm = Text1(16).Text

        strf = Text1(26).Text
        str1 = Text1(27).Text
        str2 = Text1(28).Text
        str100 = shh.Text

        ' Checked is Boolean, so with Option Strict Off sflag becomes -1 for True and 0 for False;
        ' this is why the code tests sflag = -1 and can assign sflag straight back to Checked at
        ' exit.
        sflag = mnvrprt.Checked
        i105 = mn_progib(0).Checked

' progib is the full restart point: it clears the log and resets Text5 to grey &HE0E0E0, so any
' red &HFF seen later comes from this run.
progib:
        qmmx = 0
        qmmx1 = 0
        qmmx11 = 0

        Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        dfr.Checked = True
        efr.Checked = True
        Text5.Text = ""

        krnss = 1

        efr.Checked = False
        mnvrprt.Checked = False
        mn_progib(0).Checked = False
' qqqq is the lighter retry point: Text5 and the menu flags are kept and only qrmmaxcrc3 is
' restored.
qqqq:

        qrmmaxcrc3 = crc3

        ' The larger of |qrmmax1| and qrmmax3 is designed first; a tie goes to the support moment.
        If System.Math.Abs(qrmmax1) >= qrmmax3 Then

            ' расчет сечения на опорный момент
            Text1(17).Text = VB6.Format(System.Math.Abs(qrmmax1), "0")
            zzh = CStr(Val(Text1(17).Text))
            ' Text1(28) gets qrmmaxcrc3 divided by the design moment in Text1(17); the comma is
            ' replaced because Val reads only a dot as the decimal separator. Example: 1200 / 5000
            ' gives "0.24".
            Text1(28).Text = VB.Replace(VB6.Format(qrmmaxcrc3 / Val(Text1(17).Text), "0.0##"), ",", ".")

            ' A ratio that rounds to zero, such as 0.0004, becomes 0.00000001 so Text1(28) never
            ' holds zero; the same guard follows every later write of this field.
            If Val(Text1(28).Text) = 0 Then
                Text1(28).Text = "0.00000001"
            End If

            ' In deflection mode the support moment and its ratio are kept in qmmax and pnq for
            ' the rastre block near the end.
            If sflag = -1 Then
                qmmax = VB6.Format(System.Math.Abs(qrmmax1), "0")
                pnq = Text1(28).Text
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на опорный момент" & smx1 & " ***" & vbCrLf

            Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на опорный момент" & smx1 & " ***" & vbCrLf

            ' krpsh stays 1 while the support moment is designed and is cleared once
            ' cmdrasch_Click returns.
            krpsh = 1
            Call obmen()
        Else
            ' Расчет сечений на пролетный момент
            Text1(17).Text = VB6.Format(qrmmax3, "0")
            Text1(28).Text = VB.Replace(VB6.Format(qrmmaxcrc4 / Val(Text1(17).Text), "0.0##"), ",", ".")

            If Val(Text1(28).Text) = 0 Then
                Text1(28).Text = "0.00000001"
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на пролетный момент" & smx2 & " ***" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на пролетный момент" & smx2 & " ***" & vbCrLf
        End If

        kchzs = 1
        qrx10 = 0
        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент М=" & Text1(17).Text & "кг*см" & vbCrLf

        ' When one moment is zero there is only this pass, so in deflection mode the menus are set
        ' here so that it also selects bars for deflection.
        If (qrmmax1 = 0 Or qrmmax3 = 0) And sflag = -1 Then
            mnvrprt.Checked = True
            ' подбираем при необходимости арматуру и на прогиб
            If i105 = -1 Then mn_progib(0).Checked = True

        End If

        Call cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())

        ' And binds tighter than Or, so Text25 counts only when hrthdcd is checked. If any of
        ' Text23 to Text25 is red, no error is flagged and ergr is on, the log is reset from sfrm3
        ' and the pass repeats from qqqq.
        If (qrmmax1 = 0 Or qrmmax3 = 0) And sflag = -1 And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HFF Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = &HFF Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = &HFF And hrthdcd.Checked) And ((System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF And kpod = 0) Or (itext5 = 0 And kpod = 1)) And ergr.Checked Then
            Text5.Text = ""
            Form3.R1.Text = sfrm3

            GoTo qqqq
        End If

        krpsh = 0

        ' With no support moment only the span result exists, so qrx is kept in qrx10 and the
        ' second moment pass is skipped.
        If qrmmax1 = 0 Then
            qrx10 = qrx
            GoTo chgip
        End If

        ' Red Text5 means the calculation failed; after the support-first obmen is repeated the
        ' method goes straight to the common exit.
        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF Then
            ' Ошибка в расчете
            If System.Math.Abs(qrmmax1) >= qrmmax3 Then
                Call obmen()
            End If
            GoTo chmq
        End If

        ' With no span moment the support result is the only one, and diameters, counts and
        ' spacings are swapped between layers. When the swapped bottom count is zero, qrx is kept
        ' in qrx10 and ktipr becomes 2; otherwise qrx is cleared.
        If qrmmax3 = 0 Then
            Call obmen()
            q = qrdv
            qrdv = qrdn
            qrdn = q
            q = qrkv
            qrkv = qrkn
            qrkn = q
            q = qrshv1
            qrshv1 = qrshn1
            qrshn1 = q
            If qrkn = 0 Then qrx10 = qrx Else qrx = 0
            If qrkn = 0 Then ktipr = 2
            GoTo chgip
        End If

        mnvrprt.Checked = False
        ' Both moments are nonzero from here. After Command5_Click and after Command3_Click the
        ' current Text3, Text4 and Text6 are stored as the first-stage text sets.
        Call Command3_Click(Command3, New System.EventArgs())

        ' Сохраняем предварительно выбранные диаметры.
        stpv = Text3.Text
        stpn = Text4.Text
        k1 = Text6.Text
        Call Command5_Click(Command5, New System.EventArgs())
        styk2 = Text3.Text
        stp = Text4.Text
        s1 = Text6.Text

        ' First-stage results are kept crosswise: sqrr, sr2 and rsar hold qrdv, qrkv and qrshv1,
        ' while pi0, pi1 and rshn hold qrdn, qrkn and qrshn1; the comparisons after the second
        ' pass rely on this pairing.
        scs = kchs
        scr = kchr
        sqrr = qrdv
        sr2 = qrkv
        rsar = qrshv1
        pi0 = qrdn
        pi1 = qrkn
        rshn = qrshn1

        ' The second pass designs the other moment with the same ratio formula and zero guard as
        ' the first pass.
        If System.Math.Abs(qrmmax1) >= qrmmax3 Then
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на пролетный момент" & smx2 & " ***" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на пролетный момент" & smx2 & " ***" & vbCrLf

            Text1(17).Text = VB6.Format(qrmmax3, "0")
            Text1(28).Text = VB.Replace(VB6.Format(qrmmaxcrc4 / Val(Text1(17).Text), "0.0##"), ",", ".")
            If Val(Text1(28).Text) = 0 Then
                Text1(28).Text = "0.00000001"
            End If
        Else
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на опорный момент" & smx1 & " ***" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на опорный момент" & smx1 & " ***" & vbCrLf
            Text1(17).Text = VB6.Format(System.Math.Abs(qrmmax1), "0")
            Text1(28).Text = VB.Replace(VB6.Format(qrmmaxcrc3 / Val(Text1(17).Text), "0.0##"), ",", ".")

            If Val(Text1(28).Text) = 0 Then
                Text1(28).Text = "0.00000001"
            End If

            krpsh = 1
        End If

        s80 = Text8(0).Text
        s81 = Text8.Item(1).Text
        ' The first three characters are a prefix such as "Ma:", which is written back later, so
        ' Right with Len - 3 keeps only the number: "Ma:0.87" gives "0.87".
        s80 = VB.Right(s80, Len(s80) - 3)
        s81 = VB.Right(s81, Len(s81) - 3)
        sarz = ""
        ' With arz and ergr checked and ksst zero, the four layout fields are saved in sarz1 to
        ' sarz4 and prefilled with the first-stage count and spacing; sarz = "yes" marks them for
        ' restoring at chgip1.
        If arz.Checked And Val(ksst.Text) = 0 And ergr.Checked Then
            sarz = "yes"
            sarz1 = krst.Text
            sarz2 = ksst.Text
            sarz3 = shp1.Text
            sarz4 = shp.Text

            shp1.Text = VB6.Format(qrshn1, "0") & " - Шаг верхней арматуры,мм (0-произвольно)"
            shp.Text = VB6.Format(qrshn1, "0") & " - Шаг нижней арматуры,мм (0-произвольно)"
            ksst.Text = VB6.Format(qrkn, "0") & " - Количество верхних стержней (0-произвольно)"
            krst.Text = VB6.Format(qrkn, "0") & " - Количество нижних стержней (0-произвольно)"

        End If

        ' With ergr checked, kchs and kchr are both set to -1 before obmen; otherwise obmen runs
        ' on their current values.
        If ergr.Checked Then
            kchs = -1
            kchr = -1
            Call obmen()
        Else
            Call obmen()
        End If

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент М = " & Text1(17).Text & "кг*см" & vbCrLf

        Call cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())

        krpsh = 0

        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF Then
            ' Layers are compared by diameter times count. If the second pass gave less, e.g. 1.2
            ' × 3 = 3.6 against 1.4 × 3 = 4.2, the saved texts, diameter, count and spacing are
            ' put back; kop3 is 1 only while Option3 is being checked.
            If (qrdv * qrkv) < (pi0 * pi1) Then
                sys9 = sys8
                Call Command5_Click(Command5, New System.EventArgs())
                Text3.Text = stpv
                Text4.Text = stpn
                Text6.Text = k1
                kchs = scr
                qrdv = pi0
                qrkv = pi1
                qrshv1 = rshn
                Option6.Checked = True
                kop3 = 1
                Option3(kchs).Checked = True
                kop3 = 0
            End If

            ' The same test for the other layer, compared with sqrr × sr2 and reinstating the
            ' other saved set.
            If (qrdn * qrkn < sqrr * sr2) Then
                Call Command3_Click(Command3, New System.EventArgs())
                Text3.Text = styk2
                Text4.Text = stp
                Text6.Text = s1
                kchr = scs
                qrdn = sqrr
                qrkn = sr2
                qrshn1 = rsar
                Option6.Checked = True
                kop3 = 1
                Option3(kchr).Checked = True
                kop3 = 0

            End If
        End If

' For a support-first run only the prefilled layout fields are restored, crossed relative to how
' they were saved. For a span-first run, obmen and the swaps of kchs/kchr and the qr pairs put the
' layers back, and the fields return in saved order.
chgip1:

        ' Здесь возобновляем предыдущий вариант расчета

        If System.Math.Abs(qrmmax1) >= qrmmax3 Then
            If sarz <> "" Then
                krst.Text = sarz2
                ksst.Text = sarz1
                shp1.Text = sarz4
                shp.Text = sarz3
                sarz = ""
            End If
        Else
            ' инверсия арматуры
            Call obmen()
            kch = kchs
            kchs = kchr
            kchr = kch
            q = qrdv
            qrdv = qrdn
            qrdn = q
            q = qrkv
            qrkv = qrkn
            qrkn = q
            q = qrshv1
            qrshv1 = qrshn1
            qrshn1 = q

            If sarz <> "" Then
                krst.Text = sarz1
                ksst.Text = sarz2
                shp1.Text = sarz3
                shp.Text = sarz4
                sarz = ""
            End If
        End If

        ' In deflection mode the final qm and ratio are recorded in qmmx, qmmx1 and qmmx11.
        If sflag = -1 Then
            qmmx = qm
            qmmx1 = qm
            qmmx11 = Val(Text1(28).Text)
        End If

        ' Diameters are multiplied by 10 for the millimetre report, so 1.2 becomes 12 мм; a layer
        ' with a zero count is not reported.
        If kot = 1 And qrkv <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем верхнюю арматуру диаметром: " & VB6.Format(qrdv * 10, "0") & "мм - " & VB6.Format(qrkv, "0") & "шт." & vbCrLf
        If kot = 1 And qrkn <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем нижнюю арматуру диаметром: " & VB6.Format(qrdn * 10, "0") & "мм - " & VB6.Format(qrkn, "0") & "шт." & vbCrLf

        ' Each of Text8(0) and Text8(1) shows the larger of its value saved before the second pass
        ' and its current value. Commas become dots before Val, and InStr finds only the first
        ' comma.
        i = InStr(1, s80, ",", CompareMethod.Text)
        If i > 0 Then s80 = VB.Left(s80, i - 1) & "." & VB.Right(s80, Len(s80) - i)
        zv = Text8(0).Text
        i = InStr(1, zv, ",", CompareMethod.Text)
        If i > 0 Then zv = VB.Left(zv, i - 1) & "." & VB.Right(zv, Len(zv) - i)
        zv = VB.Right(zv, Len(zv) - 3)

        If Val(s80) > Val(zv) Then zv = s80

        ' Colour bands: up to 0.9 green &HFF00, above 0.9 up to 1 yellow &HFFFF, above 1 red &HFF.
        ' Saved 0.87 and current 0.93 give yellow "Ma:0.93".
        If Val(zv) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        If Val(zv) > 0.9 And Val(zv) <= 1 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
        If Val(zv) > 1 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Text8(0).Text = "Ma:" & VB6.Format(Val(zv), "0.00")

        i = InStr(1, s81, ",", CompareMethod.Text)
        If i > 0 Then s81 = VB.Left(s81, i - 1) & "." & VB.Right(s81, Len(s81) - i)

        zv = Text8(1).Text
        i = InStr(1, zv, ",", CompareMethod.Text)
        If i > 0 Then zv = VB.Left(zv, i - 1) & "." & VB.Right(zv, Len(zv) - i)

        zv = VB.Right(zv, Len(zv) - 3)
        If Val(s81) > Val(zv) Then zv = s81

        If Val(zv) <= 0.9 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        If Val(zv) > 0.9 And Val(zv) <= 1 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
        If Val(zv) > 1 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

        Text8(1).Text = "Mb:" & VB6.Format(Val(zv), "0.00")
        ' The final check runs only when both layers have bars and no error is flagged. The chosen
        ' counts and spacings go into krst, ksst, shp1 and shp, with the old texts kept in sarz1
        ' to sarz4. A support-first run also exchanges Text1(20) and Text1(25) through TextBox39
        ' and swaps kchs and kchr.
        If qrkn > 0 And qrkv > 0 And System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF Then

            If System.Math.Abs(qrmmax1) >= qrmmax3 Then
                Text1(17).Text = VB6.Format(System.Math.Abs(qrmmax1), "0")
                Text1(28).Text = VB.Replace(VB6.Format(qrmmaxcrc3 / Val(Text1(17).Text), "0.0##"), ",", ".")

                If Val(Text1(28).Text) = 0 Then
                    Text1(28).Text = "0.00000001"
                End If

                Call Command5_Click(Command5, New System.EventArgs())
                stpv = Text3.Text
                stpn = Text4.Text
                k1 = Text6.Text
                Call Command3_Click(Command3, New System.EventArgs())
                str3 = Text3.Text
                str2 = Text4.Text
                str1 = Text6.Text
                scs = kchs
                scr = kchr
                sarz1 = krst.Text
                sarz2 = ksst.Text
                sarz3 = shp1.Text
                sarz4 = shp.Text
                krst.Text = Str(qrkv)
                ksst.Text = Str(qrkn)
                shp1.Text = Str(qrshn1)
                shp.Text = Str(qrshv1)
                kchs = scr
                kchr = scs
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
            Else
                scs = kchs
                scr = kchr
                krst.Text = Str(qrkn)
                ksst.Text = Str(qrkv)
                shp1.Text = Str(qrshv1)
                shp.Text = Str(qrshn1)
            End If

            strx = ""
            ' kerrtg and izv record the states of errtg and hkdj before errtg_Click forces the
            ' check on. strx receives the log text, and the restore block below runs only when it
            ' is not empty.
            kerrtg = errtg.Checked
            strx = Text5.Text

            If hkdj.Checked = False Then
                izv = 1
            Else
                izv = 0
            End If
            If errtg.Checked = False Then Call errtg_Click(errtg, New System.EventArgs())

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем окончательную проверку прочности на МАХ момент***" & vbCrLf

            Text5.Text = Text5.Text & vbCrLf & "***Итоговая проверку прочности на МАХ момент***" & vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент М = " & Text1(17).Text & "кг*см" & vbCrLf

            ' In deflection mode the final check keeps mnvrprt on but turns off bar selection for
            ' deflection; qmmx is cleared before the call.
            If sflag = -1 Then
                mnvrprt.Checked = True
                ' Не подбираем арматуру при расчете на прогиб
                If i105 = -1 Then mn_progib(0).Checked = False
            End If

            qmmx = 0

            If System.Math.Abs(qrmmax1) >= qrmmax3 Then krpsh = 1
            Call cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            krpsh = 0
        End If

        If strx <> "" Then
            ' Восстанавливаем из автоматического расчета
            If kerrtg = 0 Then
                'сброс ошибки
                ergr_Click(ergr, New System.EventArgs())
                If izv = 1 And hkdj.Checked Then
                    izv = 0
                    hkdj_Click(hkdj, New System.EventArgs())
                End If
                kchs = scs
                kchr = scr
            End If

            ' A support-first run undoes every exchange made for the final check: both text sets,
            ' the layout fields, Text1(20)/Text1(25) and the three qr pairs.
            If System.Math.Abs(qrmmax1) >= qrmmax3 Then
                kchs = scs
                kchr = scr
                Call Command5_Click(Command5, New System.EventArgs())
                Text3.Text = stpv
                Text4.Text = stpn
                Text6.Text = k1
                Call Command3_Click(Command3, New System.EventArgs())
                Text3.Text = str3
                sys9 = sys8

                Text4.Text = str2
                Text6.Text = str1
                krst.Text = sarz1
                ksst.Text = sarz2
                shp1.Text = sarz3
                shp.Text = sarz4
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
                q = qrdv
                qrdv = qrdn
                qrdn = q
                q = qrkv
                qrkv = qrkn
                qrkn = q
                q = qrshv1
                qrshv1 = qrshn1
                qrshn1 = q
            Else
                krst.Text = sarz1
                ksst.Text = sarz2
                shp1.Text = sarz3
                shp.Text = sarz4
            End If

            strx = ""
            ' qh0 is recomputed from qh and the Text1(20) value now in place.
            qh0 = qh - Val(Text1(20).Text)
        End If

        ' With only top bars, deflection mode, Text23 still grey and no error, the layers are
        ' swapped and qm and Text1(28) are set back to the first-pass support values. rastre then
        ' runs, and the diameter and count swaps and obmen are repeated afterwards.
        If qrkn = 0 And qrkv > 0 And sflag = -1 And System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HE0E0E0 And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF And kpod = 0) Then
            Call obmen()
            q = qrdv
            qrdv = qrdn
            qrdn = q
            q = qrkv
            qrkv = qrkn
            qrkn = q

            qm = qmmax
            Text1(28).Text = pnq

            If Val(Text1(28).Text) = 0 Then
                Text1(28).Text = "0.00000001"
            End If

            Call rastre()

            q = qrdv
            qrdv = qrdn
            qrdn = q

            q = qrkv
            qrkv = qrkn
            qrkn = q

            qmmax = 0
            Call obmen()
        End If

        ' This is the same condition as the retry at qqqq but without requiring a zero moment.
        ' Here the whole design restarts from progib and clears Text5 too.
        If sflag = -1 And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HFF Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = &HFF Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = &HFF And hrthdcd.Checked) And ((System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF And kpod = 0) Or (itext5 = 0 And kpod = 1)) And ergr.Checked Then
            Form3.R1.Text = sfrm3

            GoTo progib
        End If

' For shear, all layer values, both text sets, Text8 and Text23 to Text25 are saved first, with
' their colours parked in Text7(30) to Text7(34). They are written back after a successful shear
' calculation.
chgip:

        mnvrprt.Checked = False

        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF Then GoTo chmq

        dv0 = qrdv
        dn0 = qrdn
        kv0 = qrkv
        kn0 = qrkn
        shv0 = qrshv1
        shn0 = qrshn1
        kchs0 = kchs
        kchr0 = kchr

        Call Command5_Click(Command5, New System.EventArgs())
        txt3a = Text3.Text
        txt4a = Text4.Text
        txt6a = Text6.Text

        Call Command3_Click(Command3, New System.EventArgs())
        txt3b = Text3.Text
        txt4b = Text4.Text
        txt6b = Text6.Text

        still12 = Text8.Item(1).Text
        still11 = Text8(0).Text
        still15 = Text23.Text
        still16 = Text24.Text
        still17 = Text25.Text

        Text7(30).BackColor = Text8(0).BackColor
        Text7(31).BackColor = Text8.Item(1).BackColor
        Text7(32).BackColor = Text23.BackColor
        Text7(33).BackColor = Text24.BackColor
        _Text7_34.BackColor = Text25.BackColor

        spop = " "

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "***Расчет на поперечную силу***" & vbCrLf

        qpril = qpril1
        dfr.Checked = False
        efr.Checked = True
spro:
        ' qrtqsv and qsr come from Fm4. With Ch2 checked, 2.75 × Text1(0) is added to qrtqsv. With
        ' Op1 unchecked it is scaled by Text3(8) or Text3(6) divided by 1000 for krplnam 1 or 2,
        ' and left unscaled for any other krplnam.
        qrtqsv = Val(Fm4.Text3(9).Text)
        qsr = Val(Fm4.Text3(10).Text)
        If Fm4.Ch2.Checked Then qrtqsv = qrtqsv + 2.75 * Val(Text1(0).Text)
        If Fm4.Op1.Checked = False Then
            If krplnam = 1 Then qrtqsv = qrtqsv * Val(Fm4.Text3(8).Text) / 1000
            If krplnam = 2 Then qrtqsv = qrtqsv * Val(Fm4.Text3(6).Text) / 1000
        End If

        Op6(1).Checked = True

        ' Text1(27) first holds qrtqsv × 1000 rounded, so 1.25 gives "1250"; it is overwritten
        ' only when the combined q is nonzero.
        Text1(27).Text = VB6.Format(qrtqsv * 1000, "0")

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ НА РАСПРЕДЕЛЕННУЮ НАГРУЗКУ" & vbCrLf

        Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения на распределенную нарузку" & vbCrLf

        ' Выбираем нагрузку
        If CType(Fm4.Tbr1.Items.Item(4), ToolStripButton).Checked = True Or CType(Fm4.Tbr1.Items.Item(5), ToolStripButton).Checked = True Then
            q1 = Val(Fm4.Text3(6).Text) / 10
        Else
            q1 = Val(Fm4.Text3(8).Text) / 10
        End If

        ' q2 is 3 × (Text1(0) × 100 − Text1(20)), the 3*h0 length named in the log; 0.5 and 4 give
        ' 3 × (50 − 4) = 138.
        q2 = 3 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))

        q = q1
        ' qsr is averaged only when positive. If q1/4 exceeds q2 it becomes the mean of qsr and
        ' qsr × (q1 − q2)/q1, so q1 = 800, q2 = 138 and qsr = 2 give 1.8275. Otherwise q1/q1
        ' cancels for nonzero q1 and qsr becomes 0.875 × qsr.
        If qsr > 0 Then
            ' Вычисляем усредненную нагрузку на приопорном участке
            If q1 / 4 > q2 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf + "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" + vbCrLf
                Text5.Text = Text5.Text + vbCrLf + "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" + vbCrLf

                qsr = 0.5 * (qsr + (q1 - q2) / q1 * qsr)
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text + vbCrLf + "Вычисляем усредненную нагрузку на приопорном участке длиной L/2" + vbCrLf
                Text5.Text = Text5.Text + vbCrLf + "Вычисляем усредненную нагрузку на приопорном участке длиной L/4" + vbCrLf
                qsr = 0.5 * (qsr + 0.75 * q1 / q1 * qsr)
            End If
        End If

        ' The averaged qsr is added to qrtqsv and scaled the same way as qrtqsv when Op1 is
        ' unchecked.
        If Fm4.Op1.Checked = False Then
            q = qrtqsv + qsr
            If krplnam = 1 Then q = qrtqsv + qsr * Val(Fm4.Text3(8).Text) / 1000
            If krplnam = 2 Then q = qrtqsv + qsr * Val(Fm4.Text3(6).Text) / 1000

        Else
            q = qrtqsv + qsr
        End If

        If q <> 0 Then
            Text1(27).Text = VB6.Format(q * 1000, "0")

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "qср = " & VB6.Format(q, "0.0##") & " т/м" & vbCrLf
            Text5.Text = Text5.Text & "qср = " & VB6.Format(q, "0.0##") & " т/м" & vbCrLf
        End If

        ' kazk is 1 only around the shear call, and the counts saved at chgip are set back before
        ' it.
        kazk = 1
        qrkv = kv0
        qrkn = kn0
        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Поперечная сила на опоре Qмах = " & Text1(16).Text & "кг" & vbCrLf
        Call cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
        kazk = 0

        ' A failed shear calculation skips the restore below, so the form keeps the shear state.
        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF Then GoTo chmq

        ' On success the moment-design state saved at chgip is written back; each text set is
        ' restored right after the Command5_Click or Command3_Click call that precedes it.
        qrdv = dv0
        qrdn = dn0
        qrkv = kv0
        qrkn = kn0
        qrshv1 = shv0
        qrshn1 = shn0
        kchs = kchs0
        kchr = kchr0

        Call Command5_Click(Command5, New System.EventArgs())
        Text3.Text = txt3a
        Text4.Text = txt4a
        Text6.Text = txt6a

        Call Command3_Click(Command3, New System.EventArgs())
        Text3.Text = txt3b
        Text4.Text = txt4b
        Text6.Text = txt6b
        Text8.Item(1).Text = still12
        Text8(0).Text = still11
        Text23.Text = still15
        Text24.Text = still16
        Text25.Text = still17

        Text8.Item(0).BackColor = Text7(30).BackColor
        Text8.Item(1).BackColor = Text7(31).BackColor
        Text23.BackColor = Text7(32).BackColor
        Text24.BackColor = Text7(33).BackColor
        Text25.BackColor = _Text7_34.BackColor

' chmq is the common exit for success and for flagged errors. qrx receives qrx10, and ris draws
' only when Text5 is not red and kpod is 0 or nnn is checked.
chmq:
        zas()
        spop = ""
        qmmax = 0
        kpaptr1 = 0
        kchzs = 0
        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF Then
            qrx = qrx10
            If kpod = 0 Or nnn.Checked Then Call ris()
        End If
        krnss = 0
        shh.Text = str100
        ' sflag and i105 restore the menu checks, since -1 converts back to True.
        mnvrprt.Checked = sflag

        mn_progib(0).Checked = i105

        Image1.Visible = False
        rasch_prolet.Visible = False
        cmdrasch.Item(1).Visible = False
        cmdrasch.Item(0).Visible = False
        cmd2.Visible = True
        cmd2.Refresh()

        Command7.Enabled = False
        ere.Enabled = False

        dfr.Checked = True
        efr.Checked = True

        Call stat()
        If qrkv = 0 Then Call Command3_Click(Command3, New System.EventArgs())
        If qrkn = 0 Then Call Command5_Click(Command5, New System.EventArgs())

        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF Then
            ' Ошибка в расчете
        ElseIf qrkp > 0 And ((qrkv <> 0 And qrkn = 0) Or (qrkv = 0 And qrkn <> 0)) And dfr.Checked And Val(Text1(20).Text) = Val(Text1(25).Text) Then
            If kot = 1 And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
            If Command() = "" And ivn = 0 Then Text5.Text = Text5.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
            ' Произведем автоматическое восстановление сжатой арматуры
            If qrkv = 0 Then
                Call Command5_Click(Command5, New System.EventArgs())
                Text3.Text = "Конструктивно для крепления хомутов"

            End If
            If qrkn = 0 Then
                Call Command3_Click(Command3, New System.EventArgs())
                Text3.Text = "Конструктивно для крепления хомутов"
            End If

            ' The missing layer takes diameter 1.2, capped at the other diameter, plus the other
            ' spacing. A missing top layer gets the bottom count when qrkp reaches it, otherwise
            ' qrkp: 4 bottom bars give 2 top bars for qrkp 2 and 4 for qrkp 5. A missing bottom
            ' layer copies the top count.
            If (qrkp >= qrkn And qrkn <> 0) Or (qrkp >= qrkv And qrkv <> 0) Then
                If qrkv = 0 Then
                    qrkv = qrkn
                    qrdv = 1.2
                    qrshv1 = qrshn1
                    If qrdv > qrdn Then qrdv = qrdn
                End If

                If qrkn = 0 Then
                    qrkn = qrkv
                    qrdn = 1.2
                    qrshn1 = qrshv1
                    ktipr = 1
                    If qrdn > qrdv Then qrdn = qrdv
                End If
                qrx = 0
            Else
                If qrkv = 0 Then
                    qrkv = qrkp
                    qrdv = 1.2
                    qrshv1 = qrshn1
                    If qrdv > qrdn Then qrdv = qrdn
                End If
                If qrkn = 0 Then
                    qrkn = qrkv
                    qrdn = 1.2
                    qrshn1 = qrshv1
                    ktipr = 1
                    If qrdn > qrdv Then qrdn = qrdv
                End If
                krzv = 1
                qrx = 0
            End If

            If kpod = 0 Or nnn.Checked Then Call ris()
            ktipr = 0
        End If

        Exit Sub
' The error handler shows a message and restores shh, the menu checks and the buttons as chmq
' does, but it skips zas, ris and stat.
q1:
        MsgBox("При выполнении вычислений возникла ошибка. Проверьте правильность исходных данных.", MsgBoxStyle.Exclamation, "Ошибка ")
        krnss = 0
        shh.Text = str100
        mnvrprt.Checked = sflag
        mn_progib(0).Checked = i105
        dfr.Checked = True
        efr.Checked = True
        Image1.Visible = False
        rasch_prolet.Visible = False
        cmdrasch.Item(1).Visible = False
        cmdrasch.Item(0).Visible = False
        cmd2.Visible = True
        Command7.Enabled = False
        ere.Enabled = False
    End Sub
End Class
End Namespace
