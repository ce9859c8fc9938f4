' Checks a reinforced concrete section for crack formation and crack opening width in one long
' routine, rastre. It writes a step-by-step report to Form3.R1 when kot = 1 and a short summary to
' Text5 regardless of kot. Section geometry and material values come from the form's controls, and
' all lengths are in cm and forces in kg. The routine sets shared fields, calls helper routines
' (kot_2, dvut_a, kot_3, kot_5, kit_13, kot_1, kot_4, kot_6, ls_ls, progib) and reads fields such
' as qasprv1, qared1, qsred1, qired, jkit and ikot4 back between those calls. It then computes
' steel stress, tension-zone height, crack spacing, the Ws factor and crack width, first for
' long-term loads and then for all loads, rating each width against its limit through Text23,
' Text24, qkitr, qkitr1 and the failure counter kpaptr. A separate eccentric-force branch runs in
' wall or pile mode with a nonzero axial force qdsvn and uses the interpolation table qeh0.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
    Partial Class balka
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Control moves forward through GoTo jumps. 23743 rates a zero long-term width, 4933
        ''' starts the short-term part, 653 and 6534 skip the 0.5*h cap on y, and 5667 handles any
        ''' runtime error.
        ''' </summary>
        Private Sub rastre()
            ' Both are scratch values. In the beam branches i10 holds the б ratio, and s10 holds
            ' the interpolation fraction in each qeh0 lookup.
            Dim i10 As Double, s10 As Double

            ' And binds tighter than Or, so the wall/pile test used throughout reads kwall1 = 1 Or
            ' (Command() = "svaya" And kcom < 3). The method returns at once for zero height qh.
            ' It also returns in wall/pile mode when the moment qm is at most 1 and the axial
            ' force qdsvn is zero or positive.
            If qh = 0 Or (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qm <= 1 And qdsvn >= 0 Then Exit Sub
            ' Any runtime error after this line jumps to 5667, which shows one message box and
            ' ends the method. Text5, the report and any fields already assigned keep what they
            ' hold at that moment.
            On Error GoTo 5667

            Dim zress As Double, rbet As Double, area As Double

            ' Bar count times the area of one bar, with 3.1415 for pi. For example, 4 bars of
            ' diameter 1.6 give 4*2.56/4*3.1415 ≈ 8.04. rbet on the next line does the same for
            ' the bars counted by qrkv with diameter qrdv.
            zress = qrkn * qrdn ^ 2 / 4 * 3.1415 'm
            rbet = qrkv * qrdv ^ 2 / 4 * 3.1415 'bet

            ' rbet is passed to kot_2 through qasprv1 and read back straight after the call. The
            ' compression steel area used in every later step is therefore whatever qasprv1 holds
            ' once kot_2 returns.
            qasprv1 = rbet
            Call kot_2()
            rbet = qasprv1

            ' qb is the width from Text1(1) times 100. qalf divides les, which the width formulas
            ' later use as Es, by Text20, so it weights steel areas into the reduced section. For
            ' example, 2000000/285000 ≈ 7.
            qb = Val(Text1(1).Text) * 100
            qalf = les / Val(Text20.Text)
            ' qared1 is cleared before dvut_a so that a nonzero value after the call can only come
            ' from dvut_a. qared2 starts as the plain rectangle h*b in cm², for example 0.5 m by
            ' 0.3 m gives 50*30 = 1500.
            qared1 = 0
            qared2 = Val(Text1(0).Text) * 100 * Val(Text1(1).Text) * 100
            Call dvut_a()
            If qared1 <> 0 Then qared2 = qared1

            ' Ared is the concrete area plus both steel areas weighted by qalf. For example, 1500
            ' + 8.04*7 + 2.26*7 ≈ 1572.1.
            area = qared2 + zress * qalf + rbet * qalf 'с учетом коэф-та приведения
            ' These fields must all be assigned before kot_3 runs. qsred1 is read directly after
            ' it and treated as the static moment Sred of the reduced section.
            qalf1 = qalf
            qasprn1 = zress
            qasprv1 = rbet
            qared1 = area
            qm_1 = qm
            Call kot_3()
            Dim qsred11 As Double
            ' A local copy is kept because qsred1 is a shared field and further calls follow.
            ' qsred11 is needed again for the tension-zone height in both the long-term and the
            ' short-term parts.
            qsred11 = qsred1

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расстояние от наиболее растянутого волокна бетона до центра тяжести приведенного сечения:" & vbCrLf
            ' Yt = Sred/Ared. For example, 39300/1572.1 ≈ 25.0 cm. The tension-zone heights later
            ' start from this value, and in the eccentric-force case qyt is overwritten.
            qyt = qsred11 / area

            ' Steel areas are set again just before kot_5. qired, printed right after, is taken as
            ' the reduced moment of inertia Ired in every Wpl formula below.
            qasprn1 = zress
            qasprv1 = rbet

            Call kot_5()

            Text5.Text = Text5.Text & "Ired = " & VB6.Format(qired, "0.0##") & "см4" & vbCrLf
            Dim qwpl As Double, ezr As Double
            ' This branch covers wall/pile mode with a nonzero axial force and a real moment. It
            ' uses qyt1, not qyt, and derives the core distance eя = W/Ared, which enters Mcrc
            ' below.
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 And qm > 1 Then
                qwpl = qired / qyt1
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления (формула 8.123) W = Ired/Yt1 =" & VB6.Format(qwpl, "0.0##") & "см3" & vbCrLf

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расстояние от центра тяжести приведенного сечения элемента до ядровой точки (формула 8.124):" & vbCrLf
                ezr = qwpl / area
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "eя = W/Ared =" & VB6.Format(ezr, "0.0##") & "см" & vbCrLf
            End If
            ' K from kprklkf1 is the divisor that turns design values into normative ones
            ' everywhere in this method. Moments and forces are divided by it, and the normative
            ' Mcrc is multiplied by it when compared with design moments.
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент (усредненный) приведения расчетных нагрузок к нормативным К = " & VB6.Format(Val(kprklkf1.Text), "0.0######") & vbCrLf

            Dim wpl As Double, mcrc1 As Double
            'это по тексту 8.122 WPL
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 And qm > 1 Then
                ' The plastic modulus uses a fixed factor 1.3 in this case instead of the jkit
                ' factor used in the general branch.
                wpl = 1.3 * qired / qyt1
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления (формула 8.122) Wpl = 1.3*Ired/Yt1 =" & VB6.Format(wpl, "0.0##") & "см3" & vbCrLf
                Text5.Text = Text5.Text & "Wpl = " & VB6.Format(wpl, "0.0##") & "см3" & vbCrLf
                ' The normative axial force N/K times eя is added to Wpl*Rbt,ser. For example, Wpl
                ' 20000, Rbt,ser 15, N/K 10000 and eя 8 give 300000 + 80000 = 380000 kg*cm.
                mcrc1 = wpl * Val(Text21.Text) + qdsvn / Val(kprklkf1.Text) * ezr
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент образования трещин с учетом неупругих деформаций растянутого бетона (формула 8.121):" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Mcrc = Wpl*Rbt,ser+N/K*eя = " & VB6.Format(mcrc1, "0.0##") & "кг*см" & vbCrLf
                Text5.Text = Text5.Text & "Mcrc = " & VB6.Format(mcrc1, "0.0##") & "кг*см" & vbCrLf
            End If
            ' This case is axial tension with no real moment in wall/pile mode. The cracking force
            ' qncrc is the gross rectangle h*b times Rbt,ser plus 200*As/notn, and kot_1 is called
            ' only after qncrc holds this value. The same sign and moment conditions later select
            ' the Ncrc stress formulas.
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qm <= 1 And qdsvn < 0 Then
                wpl = 1.3 * qired / qyt
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления (формула 8.122) Wpl = 1.3*Ired/Yt =" & VB6.Format(wpl, "0.0##") & "см3" & vbCrLf
                'Формула 9.17 методики для расчета сваи.
                qncrc = Val(Text1(0).Text) * 100 * Val(Text1(1).Text) * 100 * Val(Text21.Text) + 200 * zress / notn
                Call kot_1()
            End If

            ' This branch covers plain beams (no svaya argument and kwall1 = 0), wall/pile mode
            ' with zero force and moment above 1, and kwall1 = 2 or svaya with kcom >= 3. kit_13
            ' is called before jkit is read to scale Wpl.
            If Command() <> "svaya" And kwall1 = 0 Or (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn = 0 And qm > 1 Or (kwall1 = 2 Or Command() = "svaya" And kcom >= 3) Then
                Call kit_13()
                ' Mcrc here is Wpl*Rbt,ser with Text21 as Rbt,ser, so it is already a normative
                ' moment. For example, 20000*15 = 300000 kg*cm.
                wpl = jkit * qired / qyt
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления (формула 8.122) Wpl = Y*Ired/Yt =" & VB6.Format(wpl, "0.0##") & "см3" & vbCrLf
                Text5.Text = Text5.Text & "Wpl = " & VB6.Format(wpl, "0.0##") & "см3" & vbCrLf

                'Момент образования трещин с учетом неупругих деформаций растянутого бетона
                mcrc1 = wpl * Val(Text21.Text)
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Момент образования трещин с учетом неупругих деформаций растянутого бетона (формула 8.121):" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Mcrc = Wpl*Rbt,ser = " & VB6.Format(mcrc1, "0.0##") & "кг*см" & vbCrLf
                Text5.Text = Text5.Text & "Mcrc = " & VB6.Format(mcrc1, "0.0##") & "кг*см" & vbCrLf
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент М = " & VB6.Format(qm, "0.0") & "кг*см" & vbCrLf

            qmcrcf1 = mcrc1 'для заполнения строки в форме 7

            Dim metka21 As String, metka19 As String
            metka21 = Text1(17).Text
            metka19 = Text1(28).Text

            ' qrmmaxcrc3 = qm*(1 - Text1(28)). With qm 100000 and 0.7 it is 30000. Later Ml = (qm
            ' - qrmmaxcrc3)/K and Msh = qrmmaxcrc3/K, so Text1(28) acts as the long-term share of
            ' the moment. When neither condition holds, the field keeps the value it had before
            ' this call.
            If Text1(28).Visible = True Then qrmmaxcrc3 = qm - qm * Val(Text1(28).Text)
            If Command() <> "" Or ivn = 1 Then qrmmaxcrc3 = qm - qm * Val(Text1(28).Text)
            ' The deflection routine progib receives its inputs through these fields. qasprvf is
            ' zeroed when ktra = 1, so compression steel is left out in that mode.
            qfm1 = qm
            qfm2 = qrmmaxcrc3
            qfm3 = mcrc1
            qasprnf = zress
            qasprvf = rbet
            If ktra = 1 Then qasprvf = 0
            qfm5 = qired

            metka21 = Combo1(1).Visible
            metka19 = Text1(17).Visible

            ' progib runs only with the first deflection menu item checked and either Combo1(1)
            ' hidden or ktipras nonzero.
            If mn_progib(0).Checked = True And (Combo1(1).Visible = False Or ktipras <> 0) Then Call progib()
            Dim KODRS As Short
            ' If the deflection check has left Text25 red and hrthdcd is checked, one failure is
            ' counted in kpaptr and KODRS records that it was counted.
            If mn_progib(0).Checked = True And (Combo1(1).Visible = False Or ktipras <> 0) And System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) And hrthdcd.Checked = True Then

                kpaptr = kpaptr + 1
                KODRS = 1
            End If

            ' qmcrc1 must be assigned before kot_4 runs, and ikot4 is cleared so that only kot_4
            ' can make it nonzero. If it stays zero the method ends here, with no crack width
            ' calculated and Text23/Text24 left as they were.
            qmcrc1 = mcrc1
            ikot4 = 0
            Call kot_4()

            If ikot4 = 0 Then Exit Sub

            '===========================================================================================================

4056:

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "[Расчет ширины продолжительного раскрытия трещин, нормальных к продольной оси элемента, согласно требований СП63.13330.2012 п.8.2.15...8.2.18]" & vbCrLf & vbCrLf

            Call kot_6()

            Dim h0fikt As Double, as1 As Double, y As Double, ft As Double, asp As Double, e0_h0 As Double, i_h As Short, j_h As Short, y_h As Double, x_h As Double, ftt As Double, yyy3 As Double
            Dim asp_h As Double, ft_h As Double
            Dim asl As Double, asl_crc As Double, aslspom As Double
            Dim s As Double, s10r As Double, vnyt As Double
            Dim qwsc As Double, acrc1 As Double, acrc2 As Double, a_anik As Double
            ' With no long-term moment the long-term width is zero, and the jump goes straight to
            ' rating at 23743. The path through 4933 then reaches the short-term part without the
            ' h0 and steel ratio steps below, which is why that part computes them again.
            If qm - qrmmaxcrc3 <= 0 Then
                acrc1 = 0
                GoTo 23743
            End If

            ' When kfw is 9960 and kkonzs is 1, a is taken from Text1(25).
            If kkonzs = 0 Or kfw <> 9960 Then
                ' The two conditions are exact complements, so exactly one of them sets h0fikt.
                ' For example, h = 0.5 m and a = 4 gives 46 cm.
                h0fikt = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            End If
            If kfw = 9960 And kkonzs = 1 Then
                h0fikt = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Рабочая высота сечения h0 = h-a =" & VB6.Format(h0fikt, "0.0#") & "см" & vbCrLf

            ' as1 = 3000/Rb,ser with Text22 as Rb,ser. For example, Rb,ser 150 gives 20.
            as1 = 3000 / Val(Text22.Text)
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент привидения арматуры к бетону As1 = 3000/Rb,ser = " & VB6.Format(as1, "0.0##") & vbCrLf

            ' asp = As*as1/(b*h0). For example, 8.04*20/46/30 ≈ 0.1165. It is the column key for
            ' qeh0 and the argument of the zeta curves in the beam branch.
            asp = zress * as1 / h0fikt / Val(Text1(1).Text) / 100
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Ms*As1 = As*As1/(b*h0) = " & VB6.Format(asp, "0.0##") & vbCrLf

            ' The eccentric-force branch computes three steel stresses: Gsl (asl) for long-term
            ' loads, Gs,crc (asl_crc) at cracking, and Gs (aslspom) for all loads. Each uses the
            ' formula chosen by the sign of qdsvn and by whether qm exceeds 1. Eccentricities here
            ' use qh0 and Text1(25), not h0fikt.
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                ' e = Ml/Nl + (h0 - a')/2 with Nl = |N|*qkdsvn. Both are design values, so K
                ' cancels. For example, Ml 70000, N 10000 and qkdsvn 0.7 give 10 + (h0 - a')/2.
                yyy3 = (qm - qrmmaxcrc3) / Math.Abs(qdsvn) / qkdsvn + (qh0 - Val(Text1(25).Text)) / 2

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии продолжительных нагрузок" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = Ml/Nl+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf

                ' Both keys are clamped to the table range, asp to 0.01..0.4 and e/h0 to 0.8..4.
                ' An e/h0 of 5, for example, is read at 4.
                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                ' This is a bilinear lookup in qeh0. Column 1 of rows 1..7 holds e/h0 breakpoints,
                ' and row 0 of columns 2..6 holds asp breakpoints. The outer loop takes the first
                ' row pair whose upper bound reaches y_h, and the inner loop takes the first
                ' column pair whose upper bound reaches asp_h. Values are interpolated down both
                ' columns, then across them. For example, rows at 1.0 and 1.5 with y_h 1.2 give
                ' s10 = 0.4.
                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                ' The jump leaves both loops after the first matching cell. If no
                                ' cell matches, ftt keeps the value it held before the lookup.
                                GoTo 5467

                            End If
5423:
                        Next

                    End If
544:
                Next
5467:

                ' For positive force: Gsl = Nl/K*e*Фcrc/(As*h0).
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    asl = yyy3 * Math.Abs(qdsvn) * qkdsvn / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = Nl*e*Фcrc/As/h0 = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                End If
                ' For tension with a moment, the table factor is not used: Gsl = |Nl|/K*e/(As*(h0
                ' - a)), with a from Text1(20).
                If qdsvn < 0 And qm > 1 Then
                    asl = Math.Abs(qdsvn) / Val(kprklkf1.Text) * qkdsvn * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*e/As/(h0-a) = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf

                End If

                ' For tension without a real moment: Gsl = |Nl|/K*notn/As. The report shows notn
                ' as Ks when ks77 = 1 and as 0.5 otherwise.
                If qdsvn < 0 And qm <= 1 Then
                    asl = Math.Abs(qdsvn) / Val(kprklkf1.Text) * qkdsvn * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*Ks/As = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 = 1 And iarm_sva = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете подколонника" & vbCrLf
                    If kot = 1 And ks77 = 1 And iarm_sva <> 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете сваи" & vbCrLf

                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*0.5/As = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                End If

                'Мcrc
                yyy3 = mcrc1 / Math.Abs(qdsvn) * Val(kprklkf1.Text) + (qh0 - Val(Text1(25).Text)) / 2
                ' The cracking eccentricity multiplies the normative mcrc1 by K before dividing by
                ' the design |N|, keeping both on the same scale. For example, 380000*1.15/10000 =
                ' 43.7, plus (h0 - a')/2.
                If kot = 1 And qm > 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии Mcrc" & vbCrLf
                If kot = 1 And qdsvn < 0 And qm <= 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии Ncrc" & vbCrLf
                If kot = 1 And qm > 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = Mcrc/Nn+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf

                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                GoTo 5466

                            End If
5422:
                        Next

                    End If
543:
                Next
5466:
                ' Gs,crc uses the same formulas as Gsl but with the full force |N|, without
                ' qkdsvn.
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    asl_crc = yyy3 * Math.Abs(qdsvn) / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Nn*e*Фcrc/As/h0 = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                End If
                If qdsvn < 0 And qm > 1 Then
                    asl_crc = Math.Abs(qdsvn) / Val(kprklkf1.Text) * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = |Nn|*e/As/(h0-a) = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf

                End If

                ' qncrc was assigned earlier in this call by the block that calls kot_1, which
                ' runs under these same conditions.
                If qdsvn < 0 And qm <= 1 Then
                    asl_crc = qncrc * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Ncrc*Ks/As = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Ncrc*0.5/As = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                End If

                ' For all loads e = M/|N| + (h0 - a')/2. Both are design values, so K cancels here
                ' too.
                yyy3 = qm / Math.Abs(qdsvn) + (qh0 - Val(Text1(25).Text)) / 2
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии всех нагрузок" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = M/K/Nn+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf

                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                GoTo 5465

                            End If
5421:
                        Next

                    End If
542:
                Next
5465:
                ' Gs for all loads follows the same three cases as Gsl, again with the full force.
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    aslspom = yyy3 * Math.Abs(qdsvn) / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = Nn*e*Фcrc/As/h0 = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                End If
                If qdsvn < 0 And qm > 1 Then
                    aslspom = Math.Abs(qdsvn) / Val(kprklkf1.Text) * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*e/As/(h0-a) = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf

                End If

                If qdsvn < 0 And qm <= 1 Then
                    aslspom = Math.Abs(qdsvn) / Val(kprklkf1.Text) * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*Ks/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*0.5/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                End If

                '====================================================================================================
            Else

                ' In the beam branch, the section parameter Y counts only compression steel for
                ' the rectangle and Button4 shapes. Otherwise the flange overhang (jb_ - qb)*jhf
                ' is added before dividing by b*h0.
                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then
                    s = rbet * as1 / h0fikt / Val(Text1(1).Text) / 100
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Y = As'*As1/(b*h0) = " & VB6.Format(s, "0.0##") & vbCrLf
                Else
                    s = ((jb_ - qb) * jhf + rbet * as1) / h0fikt / Val(Text1(1).Text) / 100
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Y = ((bf-b)*hf+As'*As1)/(b*h0) = " & VB6.Format(s, "0.0##") & vbCrLf
                End If

                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then

                    ' б is 2*a'/h0 for the rectangle and Button4 shapes, with a' from Text1(25)
                    ' when kfw = 9960 or kkonzs = 0 and from Text1(20) otherwise. Other shapes use
                    ' hf/h0.
                    If kfw = 9960 Or kkonzs = 0 Then
                        i10 = 2 * Val(Text1(25).Text) / h0fikt
                    Else
                        i10 = 2 * Val(Text1(20).Text) / h0fikt
                    End If

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение б = 2*a'/h0 = " & VB6.Format(i10, "0.0##") & vbCrLf
                Else
                    i10 = jhf / h0fikt
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение б = hf/h0 = " & VB6.Format(i10, "0.0##") & vbCrLf
                End If

                ' Zeta is piecewise linear in asp. The four Y ranges do not overlap, so exactly
                ' one block assigns s10r. For Y below 0.2, б is ignored. For example, asp 0.075
                ' gives 0.905 - 0.03*0.5 = 0.89.
                If s < 0.2 Then

                    If asp <= 0.05 Then s10r = 0.96 - 0.055 * (asp - 0) / (0.05 - 0)
                    If asp > 0.05 And asp <= 0.1 Then s10r = 0.905 - 0.03 * (asp - 0.05) / (0.1 - 0.05)
                    If asp > 0.1 And asp <= 0.2 Then s10r = 0.875 - 0.035 * (asp - 0.1) / (0.2 - 0.1)
                    If asp > 0.2 And asp <= 0.4 Then s10r = 0.84 - 0.035 * (asp - 0.2) / (0.4 - 0.2)
                    If asp > 0.4 Then s10r = 0.81 - 0.006 * (asp - 0.4) / 0.05

                End If
                ' From Y = 0.2 upward each band holds two curves, one for б <= 0.2 and a lower one
                ' for larger б. Above asp 0.4 each curve keeps falling slowly, by a fixed step per
                ' 0.05 of asp.
                If s < 0.4 And s >= 0.2 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.06 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.86 - 0.006 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.0425 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.86 - 0.003 * (asp - 0.4) / 0.05

                    End If
                End If
                If s < 0.8 And s >= 0.4 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.0275 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.8875 - 0.004 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.03 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.85 - 0.002 * (asp - 0.4) / 0.05

                    End If
                End If

                If s >= 0.8 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.015 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.9 - 0.001 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.025 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.855 - 0.002 * (asp - 0.4) / 0.05

                    End If
                End If

                ' Zs = zeta*h0, and Gs = Ml/K/(Zs*As). For example, design Ml 70000, K 1.15, Zs
                ' 40.9 and As 8.04 give 60870/40.9/8.04 ≈ 185 kg/cm².
                vnyt = s10r * h0fikt
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент S = " & VB6.Format(s10r, "0.0##") & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Плечо внутренней пары сил Zs = S*h0 = " & VB6.Format(vnyt, "0.0##") & "см" & vbCrLf
                aslspom = (qm - qrmmaxcrc3) / Val(kprklkf1.Text) / vnyt / zress
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = Мl/Zs/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
            End If
            ' KODRS is cleared here. Every later increment of kpaptr is guarded by it, so from
            ' this point kpaptr grows by at most one per call.
            KODRS = 0
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Gs <= Rs,ser = " & Combo5.Text & "кг/см2" & vbCrLf

            ' If the stress exceeds Rs,ser (from Combo5), Text23 turns red, qkitr becomes -1 and
            ' the long-term width is skipped by the jump to 4933. The short-term part still runs.
            If aslspom <= Val(Combo5.Text) Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "Rs,ser >= Gs = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
            Else

                Text23.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                ' Text5 turns red only when Errtg is checked with kerrtg 3 or -1, or when kpod =
                ' 1. The same rule is used at every failure below.
                If (Errtg.Checked = True And kerrtg = 3 Or Errtg.Checked = True And kerrtg = -1 Or kpod = 1) Then
                    Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                End If
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется !" & vbCrLf
                Text5.Text = Text5.Text & "Rs,ser < Gs = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                Text23.Text = "Acrc: Rs,ser < Gs (продолж)"

                If KODRS = 0 Then
                    kpaptr = kpaptr + 1
                    KODRS = 1
                End If
                qkitr = -1 ' если больше нуля - трещиностойкость проходит, если меньше нуля - не проходит

                GoTo 4933

            End If

            'Высота растянутой зоны бетона
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                ' In the eccentric-force case, qyt is recomputed with the normative force term
                ' N/(Rbt,ser*K) added to Ared, which overwrites the shared qyt. For example,
                ' 39300/(1572 + 10000/15/1.15) ≈ 18.26, so y ≈ 16.4.
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота растянутой зоны бетона:" & vbCrLf
                qyt = qsred11 / (area + qdsvn / Val(Text21.Text) / Val(kprklkf1.Text))
                y = qyt * 0.9
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = 0.9*Sred/(Ared+Nn/Rbt,ser) = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота растянутой зоны бетона:" & vbCrLf
                ' Otherwise y is 0.9*Yt for the Button1 and Button3 shapes and 0.95*Yt for the
                ' others.
                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button3.Checked = True Then
                    y = qyt * 0.9
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = Yt*0.9 = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
                Else
                    y = qyt * 0.95
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = Yt*0.95 = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
                End If
            End If

            'Проверяем условия если  0<y<2a то y = 2a
            If kkonzs = 0 Or kfw <> 9960 Then
                ' a is chosen by the same complementary kfw/kkonzs test as for h0fikt.
                a_anik = Val(Text1(20).Text)

            End If
            If kfw = 9960 And kkonzs = 1 Then
                a_anik = Val(Text1(25).Text)
            End If
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие y >= 2*a = " & VB6.Format(2 * a_anik, "0.0") & "см" & vbCrLf
            ' If y is below 2a it is raised to 2a, and the jump to 653 skips the 0.5*h cap, so 2a
            ' is used even when it exceeds 0.5*h. For example, a = 4 and y = 6 give y = 8.
            If y >= 2 * a_anik Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "y >= 2*a - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем y = 2*a" & vbCrLf
                Text5.Text = Text5.Text & "y >= 2*a - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем y = 2*a" & vbCrLf
                y = 2 * a_anik
                GoTo 653
            End If

            'Проверяем условия если   y <0.5h то y = 0.5h
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие y <= 0.5*h = " & VB6.Format(0.5 * Val(Text1(0).Text) * 100, "0.0") & "см" & vbCrLf
            ' The upper cap is half the section height. For example, h = 0.5 m limits y to 25 cm.
            If y <= 0.5 * Val(Text1(0).Text) * 100 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "y <= 0.5*h - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем y = 0.5*h" & vbCrLf
                Text5.Text = Text5.Text & "y <= 0.5*h - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем y = 0.5*h" & vbCrLf
                y = 0.5 * Val(Text1(0).Text) * 100
            End If

653:
            '        Определение величины растянутой зоны бетона Аbt

            If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button3.Checked = True Then
                'прямоугольное сечение
                ft = Val(Text1(1).Text) * 100 * y
                ' For the Button2 shape, the first jh1 of y has width jb and the rest width qb.
                ' For example, jb 60, jh1 10, qb 30 and y 16 give 600 + 180 = 780. Button4 does
                ' the same with a first height of qh - jh0. If no shape button is checked, ft
                ' keeps its previous value.
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf

            Else

                If _Toolbar4_Button2.Checked = True Then
                    If y <= jh1 Then
                        ft = jb * y
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b1 = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    Else
                        ft = jh1 * jb + qb * (y - jh1)
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = h1*b1+b*(y-h1) = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    End If
                End If
                If _Toolbar4_Button4.Checked = True Then
                    If y <= qh - jh0 Then
                        ft = jb * y
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b1 = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    Else
                        ft = jb * (qh - jh0) + qb * (y - (qh - jh0))
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = (h-h0)*b1+b*(y-(h-h0)) = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    End If
                End If
            End If

            'Расстояние между трещинами (формула 8.136)
            qls = 0.5 * ft * qrdn / zress
            ' ls = 0.5*Abt*ds/As. For example, 0.5*780*1.6/8.04 ≈ 77.6 cm.
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Базовое расстояние между трещинами (формула 8.136) :" & vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "ls = 0.5*Abt*ds/As = " & VB6.Format(qls, "0.0#") & "см" & vbCrLf
            Text5.Text = Text5.Text & "Расстояние между трещинами ls = " & VB6.Format(qls, "0.0#") & "см" & vbCrLf
            'принятое ls проверяем
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls >= 10*ds = " & VB6.Format(10 * qrdn, "0.0") & "см" & vbCrLf
            ' Two lower bounds are applied in order, 10*ds and then 10 cm. For example, ds 0.8 and
            ' ls 6 go first to 8 and then to 10.
            If qls >= 10 * qrdn Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "ls >= 10*ds - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 10*ds" & vbCrLf
                Text5.Text = Text5.Text & "ls >= 10*ds - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 10*ds" & vbCrLf
                qls = 10 * qrdn
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls >= 10см " & vbCrLf

            If qls >= 10 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf

                Text5.Text = Text5.Text & "ls >= 10см - выполняется" & vbCrLf

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 10см" & vbCrLf

                Text5.Text = Text5.Text & "ls >= 10см - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 10см" & vbCrLf

                qls = 10

            End If

            ' ls_ls is called only after qls has its final bounded value.
            Call ls_ls()

            'Определяем коэф-т Ws
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then

                ' In the eccentric-force case Ws = 1 - 0.8*Gs,crc/Gsl. For example, 1200/2000
                ' gives 0.52. The only correction is Ws = 0.2 when Gs,crc exceeds Gsl, and Ws
                ' itself is not floored.
                qwsc = 1 - 0.8 * asl_crc / asl
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "По формуле 8.137 коэффициент Ws = 1-0.8*Gs,crc/Gsl =" & VB6.Format(qwsc, "0.0##") & vbCrLf
                Text5.Text = Text5.Text & "Коэффициент Ws = " & VB6.Format(qwsc, "0.0##") & vbCrLf
            Else

                ' For beams, Ws = 1 - 0.8*Mcrc*K/Ml, where K brings the normative Mcrc to the
                ' design scale of qm. For example, 20000*1.15/80000 gives 1 - 0.23 = 0.77. Values
                ' below 0.2 are raised to 0.2 below.
                qwsc = 1 - 0.8 * mcrc1 / (qm - qrmmaxcrc3) * Val(kprklkf1.Text)
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/Ml =" & VB6.Format(qwsc, "0.0##") & vbCrLf
                Text5.Text = Text5.Text & "Коэффициент Ws = " & VB6.Format(qwsc, "0.0##") & vbCrLf
            End If
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Gs,crc <= Gsl " & vbCrLf
                If asl_crc <= asl Then

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "Gs,crc <= Gsl - выполняется" & vbCrLf
                Else

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем Ws = 0.2" & vbCrLf
                    Text5.Text = Text5.Text & "Gs,crc <= Gsl - не выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "принимаем Ws = 0.2" & vbCrLf
                    qwsc = 0.2

                End If
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Ws >= 0.2 " & vbCrLf
                If qwsc >= 0.2 Then

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "Ws >= 0.2 - выполняется" & vbCrLf
                Else

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем Ws = 0.2" & vbCrLf
                    Text5.Text = Text5.Text & "Ws >= 0.2 - не выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "принимаем Ws = 0.2" & vbCrLf
                    qwsc = 0.2

                End If
            End If

            Dim fi As Double, metka12 As String : Dim metka5 As String

            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then

                ' The factor fi is 0.8 for Combo2 items 0 and 5 and 0.5 otherwise. ktra = 1
                ' overrides both the value and the printed label with 0.7.
                If Combo2.SelectedIndex = 0 Or Combo2.SelectedIndex = 5 Then
                    fi = 0.8
                    metka12 = "0.8"
                Else
                    fi = 0.5
                    metka12 = "0.5"
                End If

                If ktra = 1 Then fi = 0.7 : metka12 = "0.7"
                ' The width is 1.4*fi*Ws*Gsl*ls/Es, and the factor 10 turns cm into mm. For
                ' example, 1.4*0.5*0.77*2000*20/2000000*10 ≈ 0.108 mm.
                acrc1 = 1.4 * fi * qwsc * asl * qls / les * 10
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ширина продолжительного раскрытия трещины (формула 8.128) acrc = 1.4*" & metka12 & "*Ws*Gsl*ls/Es = " & VB6.Format(acrc1, "0.0##") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "acrc (прод) = " & VB6.Format(acrc1, "0.0#") & "мм" & vbCrLf

            Else
                If Combo2.SelectedIndex = 0 Or Combo2.SelectedIndex = 5 Then
                    fi = 0.8
                    metka12 = "0.8"
                Else
                    fi = 0.5
                    metka12 = "0.5"
                End If

                If ktra = 1 Then fi = 0.7 : metka12 = "0.7"
                ' The beam case uses the same formula with the all-purpose stress aslspom computed
                ' above.
                acrc1 = 1.4 * fi * qwsc * aslspom * qls / les * 10
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ширина продолжительного раскрытия трещины (формула 8.128) acrc = 1.4*" & metka12 & "*Ws*Gs*ls/Es = " & VB6.Format(acrc1, "0.0##") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "acrc (прод) = " & VB6.Format(acrc1, "0.0#") & "мм" & vbCrLf
            End If

23743:
            ' The limit is mksewji, or kprklkf(4) when ktra = 1. The ratio of width to limit is
            ' stored in qkitr and shown in Text23.
            metka5 = mksewji.Text
            If ktra = 1 Then metka5 = kprklkf(4).Text

            Text23.Text = "Acrc:" & VB6.Format(acrc1 / Val(metka5), "0.00") & " (продолж)"
            qkitr = acrc1 / Val(metka5)

            ' OLE colors give green (65280) for a ratio up to 0.9, yellow (65535) between 0.9 and
            ' the limit, and red (255) at or over it. For example, 0.25 against 0.3 is 0.83, so
            ' green.
            If acrc1 < Val(metka5) Then
                If acrc1 / Val(metka5) <= 0.9 Then Text23.BackColor = System.Drawing.ColorTranslator.FromOle(65280)
                If acrc1 / Val(metka5) > 0.9 Then Text23.BackColor = System.Drawing.ColorTranslator.FromOle(65535)
            Else

                Text23.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                If (Errtg.Checked = True And kerrtg = 3 Or Errtg.Checked = True And kerrtg = -1 Or kpod = 1) Then
                    Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                End If

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Превышено предельно допустимое значение acrc,ult (прод) = " & VB6.Format(Val(metka5), "0.0#") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "Превышено предельно допустимое значение " & vbCrLf
                If KODRS = 0 Then
                    kpaptr = kpaptr + 1
                    KODRS = 1
                End If

            End If

4933:

            ' The short-term part is skipped when there is no short-term moment in plain beam
            ' mode, or in wall/pile mode with qkdsvn = 1. Text5 still gets its closing blank lines
            ' first.
            If qrmmaxcrc3 <= 0 And (Command() <> "svaya" And kwall1 = 0) Then
                Text5.Text = Text5.Text & vbCrLf & vbCrLf : Exit Sub
            End If
            If qrmmaxcrc3 <= 0 And (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qkdsvn = 1 Then
                Text5.Text = Text5.Text & vbCrLf & vbCrLf : Exit Sub
            End If

            ' The short-term part repeats the long-term steps using the full moment qm and the
            ' full force. The same shared fields are reassigned.
            Text5.Text = Text5.Text & vbCrLf & "Расчет на непродолжительное раскрытие " & vbCrLf

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "[Расчет ширины непродолжительного раскрытия трещин, нормальных к продольной оси элемента, согласно требований СП63.13330.2012 п.8.2.15...8.2.18]" & vbCrLf & vbCrLf

            ' Moments are printed in normative form, each divided by K: Ml from the long-term
            ' share, Msh from qrmmaxcrc3, and M from qm.
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение момента от действия нормативных продолжительных и постоянных нагрузок Ml = " & VB6.Format(((qm - qrmmaxcrc3) / Val(kprklkf1.Text)), "0.0##") & "кг*см" & vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение момента от действия нормативных кратковременных нагрузок Msh = " & VB6.Format((qrmmaxcrc3 / Val(kprklkf1.Text)), "0.0##") & "кг*см" & vbCrLf
            Text5.Text = Text5.Text & "Ml = " & VB6.Format(((qm - qrmmaxcrc3) / Val(kprklkf1.Text)), "0.0##") & "кг*см" & vbCrLf
            Text5.Text = Text5.Text & "Msh = " & VB6.Format((qrmmaxcrc3 / Val(kprklkf1.Text)), "0.0##") & "кг*см" & vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение момента от действия всех нормативных нагрузок M = " & VB6.Format((qm / Val(kprklkf1.Text)), "0.0##") & "кг*см" & vbCrLf & vbCrLf

            If kot = 1 And (kwall1 = 1 Or Command() = "svaya" And kcom < 3) Then Form3.R1.Text = Form3.R1.Text & "Значение вертикальной силы от действия нормативных продолжительных и постоянных нагрузок Nl = " & VB6.Format(qdsvn * qkdsvn / Val(kprklkf1.Text), "0.0##") & "кг" & vbCrLf
            If kot = 1 And (kwall1 = 1 Or Command() = "svaya" And kcom < 3) Then Form3.R1.Text = Form3.R1.Text & "Значение вертикальной силы от действия всех нормативных нагрузок Nn = " & VB6.Format(qdsvn / Val(kprklkf1.Text), "0.0##") & "кг" & vbCrLf & vbCrLf

            ' h0fikt, as1 and asp are recomputed because the jump at the zero long-term moment
            ' reaches here without the long part having assigned them.
            If kkonzs = 0 Or kfw <> 9960 Then
                h0fikt = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            End If
            If kfw = 9960 And kkonzs = 1 Then
                h0fikt = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Рабочая высота сечения h0 = h-a =" & VB6.Format(h0fikt, "0.0#") & "см" & vbCrLf

            as1 = 3000 / Val(Text22.Text)
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент привидения арматуры к бетону As1 = 3000/Rb,ser = " & VB6.Format(as1, "0.0##") & vbCrLf

            asp = zress * as1 / h0fikt / Val(Text1(1).Text) / 100
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Ms*As1 = As*As1/(b*h0) = " & VB6.Format(asp, "0.0##") & vbCrLf

            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then

                yyy3 = (qm - qrmmaxcrc3) / Math.Abs(qdsvn) / qkdsvn + (qh0 - Val(Text1(25).Text)) / 2
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии продолжительных нагрузок" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = Ml/Nl+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf
                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                GoTo 6467

                            End If
6423:
                        Next

                    End If
644:
                Next
6467:
                ' asl is recomputed here because the acrc2 bracket needs Gsl even when the
                ' long-term width was skipped.
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    asl = yyy3 * Math.Abs(qdsvn) * qkdsvn / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = Nl*e*Фcrc/As/h0 = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                End If
                If qdsvn < 0 And qm > 1 Then
                    asl = Math.Abs(qdsvn) / Val(kprklkf1.Text) * qkdsvn * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*e/As/(h0-a) = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf

                End If

                If qdsvn < 0 And qm <= 1 Then
                    asl = Math.Abs(qdsvn) / Val(kprklkf1.Text) * qkdsvn * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*Ks/As = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 = 1 And iarm_sva = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете подколонника" & vbCrLf
                    If kot = 1 And ks77 = 1 And iarm_sva <> 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете сваи" & vbCrLf
                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gsl = |Nl|*0.5/As = " & VB6.Format(asl, "0.0##") & "кг/см2" & vbCrLf
                End If

                'Мcrc
                yyy3 = mcrc1 / Math.Abs(qdsvn) * Val(kprklkf1.Text) + (qh0 - Val(Text1(25).Text)) / 2
                ' The Mcrc eccentricity again rescales the normative mcrc1 by K against the design
                ' |N|.
                If kot = 1 And qm > 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии Mcrc" & vbCrLf
                If kot = 1 And qdsvn < 0 And qm <= 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии Ncrc" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = Mcrc/Nn+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf

                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                GoTo 6466

                            End If
6422:
                        Next

                    End If
643:
                Next
6466:
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    asl_crc = yyy3 * Math.Abs(qdsvn) / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Nn*e*Фcrc/As/h0 = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                End If
                If qdsvn < 0 And qm > 1 Then
                    asl_crc = Math.Abs(qdsvn) / Val(kprklkf1.Text) * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = |Nn|*e/As/(h0-a) = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                End If

                If qdsvn < 0 And qm <= 1 Then
                    asl_crc = qncrc * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Ncrc*Ks/As = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs,crc = Ncrc*0.5/As = " & VB6.Format(asl_crc, "0.0##") & "кг/см2" & vbCrLf
                End If

                ' For all loads e = M/|N| + (h0 - a')/2, with K cancelling as in the long part.
                yyy3 = qm / Math.Abs(qdsvn) + (qh0 - Val(Text1(25).Text)) / 2
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем напряжение в растянутой арматуре при действии всех нагрузок" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e = M/K/Nn+(h0-a')/2 = " & VB6.Format(yyy3, "0.0#") & "см" & vbCrLf

                e0_h0 = yyy3 / qh0
                If kot = 1 And qdsvn > 0 Then Form3.R1.Text = Form3.R1.Text & "Значение e/h0 = " & VB6.Format(e0_h0, "0.0#") & vbCrLf

                asp_h = asp
                If asp_h < 0.01 Then asp_h = 0.01
                If asp_h > 0.4 Then asp_h = 0.4

                y_h = e0_h0
                If y_h < 0.8 Then y_h = 0.8
                If y_h > 4 Then y_h = 4

                For i_h = 1 To 6
                    If y_h <= qeh0(i_h + 1, 1) Then
                        For j_h = 2 To 5
                            If asp_h <= qeh0(0, j_h + 1) Then
                                s10 = (y_h - qeh0(i_h, 1)) / (qeh0(i_h + 1, 1) - qeh0(i_h, 1))
                                ft_h = (qeh0(i_h + 1, j_h) - qeh0(i_h, j_h)) * s10 + qeh0(i_h, j_h)
                                x_h = (qeh0(i_h + 1, j_h + 1) - qeh0(i_h, j_h + 1)) * s10 + qeh0(i_h, j_h + 1)
                                s10 = (asp_h - qeh0(0, j_h)) / (qeh0(0, j_h + 1) - qeh0(0, j_h))
                                ftt = ft_h + (x_h - ft_h) * s10

                                GoTo 6465

                            End If
6421:
                        Next

                    End If
642:
                Next
6465:
                If qdsvn > 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Фcrc = " & VB6.Format(ftt, "0.0###") & vbCrLf
                    aslspom = yyy3 * Math.Abs(qdsvn) / Val(kprklkf1.Text) * ftt / zress / qh0
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = Nn*e*Фcrc/As/h0 = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                End If
                If qdsvn < 0 And qm > 1 Then
                    aslspom = Math.Abs(qdsvn) / Val(kprklkf1.Text) * yyy3 / zress / (qh0 - Val(Text1(20).Text))

                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*e/As/(h0-a) = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                End If

                If qdsvn < 0 And qm <= 1 Then
                    aslspom = Math.Abs(qdsvn) / Val(kprklkf1.Text) * notn / zress
                    If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*Ks/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                    If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = |Nn|*0.5/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                End If

                '====================================================================================================

            Else

                ' The beam branch recomputes Y, б and zeta exactly as in the long part.
                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then
                    s = rbet * as1 / h0fikt / Val(Text1(1).Text) / 100
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Y = As'*As1/(b*h0) = " & VB6.Format(s, "0.0##") & vbCrLf
                Else
                    s = ((jb_ - qb) * jhf + rbet * as1) / h0fikt / Val(Text1(1).Text) / 100
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Y = ((bf-b)*hf+As'*As1)/(b*h0) = " & VB6.Format(s, "0.0##") & vbCrLf
                End If

                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button4.Checked = True Then
                    If kfw = 9960 Or kkonzs = 0 Then
                        i10 = 2 * Val(Text1(25).Text) / h0fikt
                    Else
                        i10 = 2 * Val(Text1(20).Text) / h0fikt
                    End If
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение б = 2*a'/h0 = " & VB6.Format(i10, "0.0##") & vbCrLf
                Else
                    i10 = jhf / h0fikt
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение б = hf/h0 = " & VB6.Format(i10, "0.0##") & vbCrLf
                End If

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение б = 2*a'/h0 = " & VB6.Format(i10, "0.0##") & vbCrLf

                If s < 0.2 Then

                    If asp <= 0.05 Then s10r = 0.96 - 0.055 * (asp - 0) / (0.05 - 0)
                    If asp > 0.05 And asp <= 0.1 Then s10r = 0.905 - 0.03 * (asp - 0.05) / (0.1 - 0.05)
                    If asp > 0.1 And asp <= 0.2 Then s10r = 0.875 - 0.035 * (asp - 0.1) / (0.2 - 0.1)
                    If asp > 0.2 And asp <= 0.4 Then s10r = 0.84 - 0.035 * (asp - 0.2) / (0.4 - 0.2)
                    If asp > 0.4 Then s10r = 0.81 - 0.006 * (asp - 0.4) / 0.05

                End If
                If s < 0.4 And s >= 0.2 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.06 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.86 - 0.006 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.0425 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.86 - 0.003 * (asp - 0.4) / 0.05

                    End If
                End If
                If s < 0.8 And s >= 0.4 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.0275 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.8875 - 0.004 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.03 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.85 - 0.002 * (asp - 0.4) / 0.05

                    End If
                End If

                If s >= 0.8 Then

                    If i10 <= 0.2 Then
                        If asp <= 0.05 Then s10r = 0.915
                        If asp > 0.05 And asp <= 0.4 Then s10r = 0.915 - 0.015 * (asp - 0.05) / (0.4 - 0.05)
                        If asp > 0.4 Then s10r = 0.9 - 0.001 * (asp - 0.4) / 0.05
                    Else

                        If asp <= 0.1 Then s10r = 0.88
                        If asp > 0.1 And asp <= 0.4 Then s10r = 0.88 - 0.025 * (asp - 0.1) / (0.4 - 0.1)
                        If asp > 0.4 Then s10r = 0.855 - 0.002 * (asp - 0.4) / 0.05

                    End If
                End If

                vnyt = s10r * h0fikt
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент S = " & VB6.Format(s10r, "0.0##") & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Плечо внутренней пары сил Zs = S*h0 = " & VB6.Format(vnyt, "0.0##") & "см" & vbCrLf
                ' The short-term beam stress uses the full moment. For example,
                ' 100000/1.15/40.9/8.04 ≈ 264 kg/cm².
                aslspom = qm / Val(kprklkf1.Text) / vnyt / zress
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Напряжение в растянутой арматуре Gs = М/Zs/As = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
            End If
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Gs <= Rs,ser = " & Combo5.Text & "кг/см2" & vbCrLf

            ' A failure here turns Text24 red, sets qkitr1 to -1 and ends the method at once, so
            ' no short-term width is produced.
            If aslspom <= Val(Combo5.Text) Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "Rs,ser >= Gs = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
            Else

                Text24.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                If (Errtg.Checked = True And kerrtg = 3 Or Errtg.Checked = True And kerrtg = -1 Or kpod = 1) Then
                    Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                End If

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется !" & vbCrLf
                Text5.Text = Text5.Text & "Rs,ser < Gs = " & VB6.Format(aslspom, "0.0##") & "кг/см2" & vbCrLf
                Text24.Text = "Acrc: Rs,ser < Gs (непродолж)"
                If KODRS = 0 Then
                    kpaptr = kpaptr + 1
                    KODRS = 1
                End If

                qkitr1 = -1 ' если больше нуля - трещиностойкость проходит, если меньше нуля - не проходит

                Exit Sub
            End If

            'Высота растянутой зоны бетона
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                ' The tension-zone height is found as in the long part, and in the eccentric-force
                ' case qyt is overwritten again.
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота растянутой зоны бетона:" & vbCrLf
                qyt = qsred11 / (area + qdsvn / Val(Text21.Text) / Val(kprklkf1.Text))
                y = qyt * 0.9
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = 0.9*Sred/(Ared+Nn/Rbt,ser) = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота растянутой зоны бетона:" & vbCrLf
                If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button3.Checked = True Then
                    y = qyt * 0.9
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = Yt*0.9 = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
                Else
                    y = qyt * 0.95
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "y = Yt*0.95 = " & VB6.Format(y, "0.0#") & "см" & vbCrLf
                End If
            End If

            'Проверяем условия если  0<y<2a то y = 2a
            If kkonzs = 0 Or kfw <> 9960 Then
                ' a is chosen as before. The jump to 6534 skips the 0.5*h cap in the same way as
                ' 653 does above.
                a_anik = Val(Text1(20).Text)

            End If
            If kfw = 9960 And kkonzs = 1 Then
                a_anik = Val(Text1(25).Text)
            End If
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие y >= 2*a = " & VB6.Format(2 * a_anik, "0.0") & "см" & vbCrLf
            If y >= 2 * a_anik Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "y >= 2*a - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем y = 2*a" & vbCrLf
                Text5.Text = Text5.Text & "y >= 2*a - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем y = 2*a" & vbCrLf
                y = 2 * a_anik
                GoTo 6534
            End If

            'Проверяем условия если   y <0.5h то y = 0.5h
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие y <= 0.5*h = " & VB6.Format(0.5 * Val(Text1(0).Text) * 100, "0.0") & "см" & vbCrLf
            If y <= 0.5 * Val(Text1(0).Text) * 100 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "y <= 0.5*h - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем y = 0.5*h" & vbCrLf
                Text5.Text = Text5.Text & "y <= 0.5*h - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем y = 0.5*h" & vbCrLf
                y = 0.5 * Val(Text1(0).Text) * 100
            End If

6534:
            '        Определение величины растянутой зоны бетона Аbt
            If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button3.Checked = True Then
                'прямоугольное сечение
                ft = Val(Text1(1).Text) * 100 * y
                ' Abt is again width times y, with the Button2 and Button4 split heights jh1 and
                ' qh - jh0.
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf

            Else

                If _Toolbar4_Button2.Checked = True Then
                    If y <= jh1 Then
                        ft = jb * y
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b1 = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    Else
                        ft = jh1 * jb + qb * (y - jh1)
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = h1*b1+b*(y-h1) = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    End If
                End If
                If _Toolbar4_Button4.Checked = True Then
                    If y <= qh - jh0 Then
                        ft = jb * y
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = y*b1 = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    Else
                        ft = jb * (qh - jh0) + qb * (y - (qh - jh0))
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения растянутого бетона Abt = (h-h0)*b1+b*(y-(h-h0)) = " & VB6.Format(ft, "0.0##") & "см2" & vbCrLf
                    End If
                End If
            End If

            'Расстояние между трещинами (формула 8.136)
            qls = 0.5 * ft * qrdn / zress
            ' The same ls formula and the same two lower bounds (10*ds, then 10 cm) apply,
            ' followed by ls_ls.
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Базовое расстояние между трещинами (формула 8.136) :" & vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "ls = 0.5*Abt*ds/As = " & VB6.Format(qls, "0.0#") & "см" & vbCrLf
            Text5.Text = Text5.Text & "Расстояние между трещинами ls = " & VB6.Format(qls, "0.0#") & "см" & vbCrLf
            'принятое ls проверяем
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls >= 10*ds = " & VB6.Format(10 * qrdn, "0.0") & "см" & vbCrLf
            If qls >= 10 * qrdn Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                Text5.Text = Text5.Text & "ls >= 10*ds - выполняется" & vbCrLf
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 10*ds" & vbCrLf
                Text5.Text = Text5.Text & "ls >= 10*ds - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 10*ds" & vbCrLf
                qls = 10 * qrdn
            End If

            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls >= 10см " & vbCrLf
            If qls >= 10 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf

                Text5.Text = Text5.Text & "ls >= 10см - выполняется" & vbCrLf

            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 10см" & vbCrLf

                Text5.Text = Text5.Text & "ls >= 10см - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 10см" & vbCrLf

                qls = 10

            End If

            Call ls_ls()

            'Определяем коэф-т Ws
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                ' The eccentric-force case uses the all-loads stress Gs as the denominator, and
                ' the beam case uses the full moment M.
                qwsc = 1 - 0.8 * asl_crc / aslspom
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "По формуле 8.137 коэффициент Ws = 1-0.8*Gs,crc/Gs =" & VB6.Format(qwsc, "0.0##") & vbCrLf
                Text5.Text = Text5.Text & "Коэффициент Ws = " & VB6.Format(qwsc, "0.0##") & vbCrLf
            Else

                qwsc = 1 - 0.8 * mcrc1 / qm * Val(kprklkf1.Text)
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "По формуле 8.138 коэффициент Ws = 1-0.8*Mcrc/M =" & VB6.Format(qwsc, "0.0##") & vbCrLf
                Text5.Text = Text5.Text & "Коэффициент Ws = " & VB6.Format(qwsc, "0.0##") & vbCrLf
            End If
            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Gs,crc <= Gs " & vbCrLf
                If asl_crc <= aslspom Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "Gs,crc <= Gs - выполняется" & vbCrLf
                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем Ws = 0.2" & vbCrLf
                    Text5.Text = Text5.Text & "Gs,crc <= Gs - не выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "принимаем Ws = 0.2" & vbCrLf
                    qwsc = 0.2
                End If
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Ws >= 0.2 " & vbCrLf

                If qwsc >= 0.2 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "Ws >= 0.2 - выполняется" & vbCrLf
                Else
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем Ws = 0.2" & vbCrLf
                    Text5.Text = Text5.Text & "Ws >= 0.2 - не выполняется" & vbCrLf
                    Text5.Text = Text5.Text & "принимаем Ws = 0.2" & vbCrLf
                    qwsc = 0.2
                End If
            End If

            If (kwall1 = 1 Or Command() = "svaya" And kcom < 3) And qdsvn <> 0 Then
                If Combo2.SelectedIndex = 0 Or Combo2.SelectedIndex = 5 Then
                    fi = 0.8
                    metka12 = "0.8"
                Else
                    fi = 0.5
                    metka12 = "0.5"
                End If
                If ktra = 1 Then fi = 0.7 : metka12 = "0.7"
                ' The width is fi*Ws*Gs*ls/Es*10 times the bracket 1 + 0.4*(Gsl - 0.8*Gs,crc)/(Gs
                ' - 0.8*Gs,crc). When Gsl equals Gs the bracket is 1.4, matching the long-term
                ' factor. For example, Gsl 2000, Gs 2500 and Gs,crc 1200 give 1 + 0.4*1040/1540 ≈
                ' 1.27.
                acrc2 = fi * qwsc * aslspom * qls / les * 10 * (1 + 0.4 * (asl - 0.8 * asl_crc) / (aslspom - 0.8 * asl_crc))
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ширина непродолжительного раскрытия трещины:" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "acrc = " & metka12 & "*Ws*Gs*ls/Es*(1+0.4*(Gsl-0.8*Gs,crc)/(Gs-0.8*Gs,crc)) = " & VB6.Format(acrc2, "0.0##") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "acrc (непрод) = " & VB6.Format(acrc2, "0.0#") & "мм" & vbCrLf
            Else

                If Combo2.SelectedIndex = 0 Or Combo2.SelectedIndex = 5 Then
                    fi = 0.8
                    metka12 = "0.8"
                Else
                    fi = 0.5
                    metka12 = "0.5"
                End If

                If ktra = 1 Then fi = 0.7 : metka12 = "0.7"
                ' The beam bracket has the same shape with normative moments: (Ml/K -
                ' 0.8*Mcrc)/(M/K - 0.8*Mcrc).
                acrc2 = fi * qwsc * aslspom * qls / les * 10 * (1 + 0.4 * ((qm - qrmmaxcrc3) / Val(kprklkf1.Text) - 0.8 * mcrc1) / (qm / Val(kprklkf1.Text) - 0.8 * mcrc1))
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ширина непродолжительного раскрытия трещины:" & vbCrLf
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "acrc = " & metka12 & "*Ws*Gs*ls/Es*(1+0.4*(Ml-0.8*Mcrc)/(M-0.8*Mcrc)) = " & VB6.Format(acrc2, "0.0##") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "acrc (непрод) = " & VB6.Format(acrc2, "0.0#") & "мм" & vbCrLf
            End If

            ' The short-term limit is mksewji1, or kprklkf(3) when ktra = 1. The ratio goes to
            ' qkitr1 and Text24 with the same color bands.
            metka5 = mksewji1.Text
            If ktra = 1 Then metka5 = kprklkf(3).Text

            Text24.Text = "Acrc:" & VB6.Format(acrc2 / Val(metka5), "0.00") & " (непродолж)"
            qkitr1 = acrc2 / Val(metka5)
            If acrc2 < Val(metka5) Then
                If acrc2 / Val(metka5) <= 0.9 Then Text24.BackColor = System.Drawing.ColorTranslator.FromOle(65280)
                If acrc2 / Val(metka5) > 0.9 Then Text24.BackColor = System.Drawing.ColorTranslator.FromOle(65535)
            Else

                Text24.BackColor = System.Drawing.ColorTranslator.FromOle(255)

                If (Errtg.Checked = True And kerrtg = 3 Or Errtg.Checked = True And kerrtg = -1 Or kpod = 1) Then
                    Text5.BackColor = System.Drawing.ColorTranslator.FromOle(255)
                End If

                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Превышено предельно допустимое значение acrc,ult (непрод)= " & VB6.Format(Val(metka5), "0.0#") & "мм" & vbCrLf
                Text5.Text = Text5.Text & "Превышено предельно допустимое значение " & vbCrLf
                ' kpaptr is raised only if nothing after the reset of KODRS has already counted a
                ' failure in this call.
                If KODRS = 0 Then
                    kpaptr = kpaptr + 1
                End If

            End If

            Text5.Text = Text5.Text & vbCrLf & vbCrLf

            ' The normal path ends here so that it never runs into the error handler.
            Exit Sub

5667:
            ' The handler shows one critical message and the method ends. Fields and controls keep
            ' whatever was written before the error.
            MsgBox("Ошибка при расчете на трещинообразование. Проверьте правильность исходных данных.", MsgBoxStyle.Critical, "Расчет")

        End Sub

    End Class
End Namespace
