' Part of a Windows Forms form that does steps of a reinforced-concrete section check and its
' supporting UI chores. It works out the boundary relative height of the compressed zone, a
' minimum or rod-based reinforcement area, and the geometry and crack-formation checks. Results go
' into shared fields such as qsr, qar, qasvn, qsred1 and ikot4, which other routines read. Lines
' are added to the Form3.R1 report only when kot = 1, so the numbers are computed even when the
' report is off. kot_4 compares against qncrc and qmcrc1, so both must be set before it runs.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

	Private Sub gran()
        ' Boundary relative height = hthy(4) / (1 + qra/les/hthy(2)); e.g. 0.8 / (1 +
        ' 0.002/0.0035) = 0.8 / 1.571 ≈ 0.509. serr is cleared so the correction line below is
        ' logged only when a factor is actually applied.
        qsr = Val(hthy(4).Text) / (1 + qra / les / Val(hthy(2).Text))
        serr = ""

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Граничная относительная высота сжатой зоны (формула 8.1)" & s13
        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Er = " & VB6.Format(Val(hthy(4).Text), "0.0000") & "/(1+Rs/Es/" & VB6.Format(Val(hthy(2).Text), "0.0000") & ") = " & VB6.Format(qsr, "0.0####") & s13
        'определяем поправочный коэффициент для к-ов 7,8,9
        If Val(Command8.Text) = 7 Then qsr = qsr * 0.85 : serr = "0.85"
        ' Command8 holds one value, so at most one of these factors scales qsr; e.g. value 8 turns
        ' 0.509 into 0.356 and sets serr to "0.7" for the report.
        If Val(Command8.Text) = 8 Then qsr = qsr * 0.7 : serr = "0.7"
        If Val(Command8.Text) = 9 Then qsr = qsr * 0.5 : serr = "0.5"

        'выводим поправочный к-й для к-ов 7,8,9
        If serr <> "" Then If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Согласно требований СП 14.13330.2011 п.6.7.2 с учетом поправочного коэффициента " & serr & " Er=" & VB6.Format(qsr, "0.0####") & s13

        ' qar = qsr*(1 - 0.5*qsr); e.g. qsr = 0.5 gives 0.375. It uses the corrected qsr, so the
        ' correction must come first.
        qar = qsr * (1 - 0.5 * qsr)
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Аr=Er*(1-0.5*Er)=" & VB6.Format(qar, "0.0####") & s13
    End Sub
	
	
	Private Sub obnov()
        ' If the "new" subfolder does not exist, setting File1.Path fails and control goes to
        ' MET1, which creates the folder and then exits without starting anything.
        On Error GoTo MET1
        File1.Path = shomedir & "new"
        File1.Refresh()
        ' From here on, any error, such as FileLen failing on a missing executable, jumps straight
        ' to MET2 and leaves quietly. VB's And evaluates both operands, so FileLen is called in
        ' both tests below.
        On Error GoTo MET2

        ' With files waiting in the folder, the helper is started with "new" and End then ends
        ' this application. With an empty folder the next line starts it with "search" and the
        ' program keeps running.
        If File1.Items.Count > 0 And FileLen(shomedir & "obnov_bl_2005.exe") > 0 Then Shell(shomedir & "obnov_bl_2005.exe new", AppWinStyle.NormalFocus) : End
        If File1.Items.Count = 0 And FileLen(shomedir & "obnov_bl_2005.exe") > 0 Then Shell(shomedir & "obnov_bl_2005.exe search", AppWinStyle.NormalFocus)
        Exit Sub

MET1: MkDir(shomedir & "new")
MET2:
    End Sub

    ''' <summary>
    ''' Adds one "-" line to each of Text3, Text4 and Text6. ljk1 adds an empty line to each
    ''' instead. Both keep the three boxes at the same line count, so their rows stay lined up.
    ''' </summary>
    Private Sub vnvn()
        Text3.Text = Text3.Text + "-" & vbCrLf
        Text4.Text = Text4.Text + "-" & vbCrLf
        Text6.Text = Text6.Text + "-" & vbCrLf
    End Sub

    Private Sub ljk1()
        Text3.Text = Text3.Text + vbCrLf
        Text4.Text = Text4.Text + vbCrLf
        Text6.Text = Text6.Text + vbCrLf
    End Sub
	
	Private Sub ddkk()
		
        ksvpl1 = -333

        ' Area from a percentage of the section, qh*qb*pra/100; e.g. 50*40*0.1/100 = 2. A negative
        ' pra matches neither test and leaves qasvn as it was.
        If Val(pra.Text) > 0 Then qasvn = qh * qb * Val(pra.Text) / 100

        ' A zero percentage falls back to a fixed factor of 0.001, i.e. 0.1 % of qh*qb.
        If Val(pra.Text) = 0 Then qasvn = qh * qb * 0.001

        ssvaya = qasvn

        ' And binds tighter than Or, so this reads kcom = 1 Or (kcom = 2 And krst <> 0 And ks77 =
        ' 1). kcom = 1 takes this branch whatever krst and ks77 are.
        If kcom = 1 Or kcom = 2 And Val(krst.Text) <> 0 And ks77 = 1 Then
            Dim xdvdv As Short
            ' ksvpl is saved before jnnj runs and restored afterwards. The value jnnj leaves is
            ' used only for the area below, so callers see ksvpl unchanged.
            xdvdv = ksvpl
            Call jnnj()
            ' Area from the rod count in krst, krst*ksvpl/10; e.g. 4*5/10 = 2.
            qasvn = Val(krst.Text) * ksvpl / 10

            ssvaya = qasvn

            ksvpl = xdvdv

        Else
            Form3.R1.Text = Form3.R1.Text & "Диаметр принимаем по минимальному проценту армирования" & vbCrLf

            ' isttt = 1 marks that the percentage-based area from above was kept.
            isttt = 1
        End If

    End Sub

    ''' <summary>
    ''' Copies 36 stored values from Text7 into Fm4. Indices 0–9 and 29, 34 and 35 are text. 10–21
    ''' set toolbar buttons three at a time across Tb1(0)…Tb1(3), starting at item 1. 23–26 set
    ''' Tbr1/Tbr2 buttons and the rest set check and option boxes. Any non-zero Val counts as
    ''' checked, and index 22 is skipped.
    ''' </summary>
    Private Sub mcmc()
        Dim i As Short
        For i = 0 To 35

            If i <= 9 Then Fm4.Text3(i).Text = Text7(i).Text

            Select Case i
                Case 10
                    CType(Fm4.Tb1(0).Items(1), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 11
                    CType(Fm4.Tb1(0).Items(2), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 12
                    CType(Fm4.Tb1(0).Items(3), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 13
                    CType(Fm4.Tb1(1).Items(1), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 14
                    CType(Fm4.Tb1(1).Items(2), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 15
                    CType(Fm4.Tb1(1).Items(3), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 16
                    CType(Fm4.Tb1(2).Items(1), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 17
                    CType(Fm4.Tb1(2).Items(2), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 18
                    CType(Fm4.Tb1(2).Items(3), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 19
                    CType(Fm4.Tb1(3).Items(1), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 20
                    CType(Fm4.Tb1(3).Items(2), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 21
                    CType(Fm4.Tb1(3).Items(3), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 22
                Case 23
                    CType(Fm4.Tbr1.Items(4), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 24
                    CType(Fm4.Tbr1.Items(5), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 25
                    CType(Fm4.Tbr2.Items(1), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 26
                    CType(Fm4.Tbr2.Items(2), System.Windows.Forms.ToolStripButton).Checked = (Val(Text7(i).Text) <> 0)
                Case 27
                    Fm4.Ch1.Checked = (Val(Text7(i).Text) <> 0)
                Case 28
                    Fm4.Ch2.Checked = (Val(Text7(i).Text) <> 0)
                Case 29
                    Fm4.Text3(10).Text = Text7(i).Text
                Case 30
                    ' CBool, unlike the Val tests, takes "True"/"False" or numeric text; other
                    ' text raises an error.
                    Fm4.Op1.Checked = CBool(Text7(i).Text)
                Case 31
                    Fm4.Op2.Checked = CBool(Text7(i).Text)
                Case 32
                    Fm4.Ch3.Checked = (Val(Text7(i).Text) <> 0)
                Case 33
                    Fm4.Ch4.Checked = (Val(Text7(i).Text) <> 0)
                Case 34
                    Fm4.Text3(11).Text = _Text7_34.Text
                Case 35
                    Fm4.Text3(12).Text = _Text7_35.Text
            End Select

        Next i

    End Sub
	
	Private Sub roror()
		' With both ergr and dfr checked, all 16 Option3 buttons are cleared and kchr/kchs are set
		' to -1 to mark that no choice is selected.
		If ergr.Checked = True And dfr.Checked = True Then
            Dim i As Short
			For i = 0 To 15
                Option3(i).Checked = False
                kchr = -1
                kchs = -1
            Next i

        End If
	End Sub

    Private Sub kot_1()

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Продольная сила образования трещин с учетом неупругих деформаций растянутого бетона:" & vbCrLf

        ' qncrc is divided by 1000 for display in tonnes; e.g. 25000 prints as "25.0т".
        If kot = 1 And ks77 = 1 Then Form3.R1.Text = Form3.R1.Text & "Ncrc = b*h*Rbt,ser+200*As/Ks = " & VB6.Format(qncrc / 1000, "0.0##") & "" & "т" & vbCrLf

        If kot = 1 And ks77 = 1 And iarm_sva = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете подколонника" & vbCrLf
        If kot = 1 And ks77 = 1 And iarm_sva <> 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Ks смотрите выше по тексту в расчете сваи" & vbCrLf
        ' Without ks77 = 1 the report shows the formula with 0.5 in place of Ks.
        If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "Ncrc = b*h*Rbt,ser+200*As/0.5 = " & VB6.Format(qncrc / 1000, "0.0##") & "" & "т" & vbCrLf
        If kot = 1 And ks77 <> 1 Then Form3.R1.Text = Form3.R1.Text & "В расчете учтены только стержни по верхней и нижней грани" & vbCrLf
    End Sub

    Private Sub kot_2()

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на трещинообразование " & sqmm & "***" & vbCrLf & vbCrLf

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "[Расчет железобетонного сечения на образование трещин согласно требований СП63.13330.2012 п.8.2.4...8.2.14]" & vbCrLf & vbCrLf

        ' A positive product means qrkv and qrdv are non-zero with the same sign. Zeroing qasprv1
        ' then drops compressed reinforcement from every section property computed afterwards.
        If ktra = 1 And qrkv * qrdv > 0 Then
            qasprv1 = 0
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Согласно требований п.Л.3.4 расчет выполняем без учета сжатой арматуры" & vbCrLf
        End If

    End Sub

    Private Sub kot_3()

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент привидения арматуры к бетону A = Es/Eb = " & VB6.Format(qalf1, "0.0##") & "" & vbCrLf

        If Command() = "svaya" And kcom <= 2 And i_kvbur = 2 And iarm_sva = 1 Then
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Количество стержней в свае: " & VB6.Format(i_bur_kol_obrovik, "0") & "шт." & vbCrLf
            ' Rods per face is the total divided by four faces; e.g. 10 rods gives 2.5.
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Принимаем количество стержней по грани: " & VB6.Format(i_bur_kol_obrovik / 4, "0.0##") & "шт." & vbCrLf & vbCrLf
        End If

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь растянутой арматуры Аs = " & VB6.Format(qasprn1, "0.0##") & "см2" & vbCrLf
        ' Uses the same axial-tension test as kot_4, so the report and the check agree on whether
        ' one face area applies.
        If (kwall1 = 1 Or (Command() = "svaya" And kcom <= 2)) And qm_1 <= 1 And qdsvn < 0 Then
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь As дана по одной грани" & vbCrLf
        Else
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сжатой (менее растянутой) арматуры Аs' = " & VB6.Format(qasprv1, "0.0##") & "см2" & vbCrLf
        End If

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь бетонного сечения Ab = " & VB6.Format(qared2, "0.0##") & "см2" & vbCrLf
        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь приведенного сечения (формула 8.126) Ared = Ab+A*As+A*As' =" & VB6.Format(qared1, "0.0##") & "см2" & vbCrLf
        Text5.Text = Text5.Text + vbCrLf & "Расчет на трещинообразование:" & vbCrLf
        Text5.Text = Text5.Text + "Ared = " & VB6.Format(qared1, "0.0##") & "см2" & vbCrLf

        Dim sh As String
        Dim sh1 As Double
        ' The two conditions are exact opposites, so sh always comes from Text1(20) or Text1(25).
        If kkonzs = 0 Or kfw <> 9960 Then sh = Text1(20).Text

        If kfw = 9960 And kkonzs = 1 Then sh = Text1(25).Text
        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Статический момент полного приведенного сечения относительно растянутой грани:" & vbCrLf
        ' Moment of the reinforcement about the tension face, qalf1*(As*a + As'*(h - a)). Text1(0)
        ' is multiplied by 100 to match sh's unit. E.g. As = 4, qalf1 = 7, a = 4, As' = 2, h =
        ' 0.5: 112 + 644 = 756.
        sh1 = qasprn1 * qalf1 * Val(sh) + qasprv1 * qalf1 * (Val(Text1(0).Text) * 100 - Val(sh))

        ' Each checked shape button overwrites qsred1, so the last checked one wins. If none is
        ' checked, qsred1 keeps its earlier value.
        If _Toolbar4_Button1.Checked = True Then 'Тавр0
            ' Rectangle b*h²/2 with h and b scaled by 100; e.g. h = 0.5, b = 0.3: 0.25*10000/2*30
            ' = 37500, plus sh1.
            qsred1 = Val(Text1(0).Text) ^ 2 * 10000 / 2 * Val(Text1(1).Text) * 100 + sh1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Sred = b*h*h*0.5+A*As*а+A*As'*(h-a') =" & VB6.Format(qsred1, "0.0##") & "см3" & vbCrLf
        End If
        If _Toolbar4_Button2.Checked = True Then	'Тавр1
            ' Sum of three stacked rectangles about the tension face: the jb×jh1 bottom part, the
            ' qb×jh0 web above it and the jb_×jhf flange on top, each area times the height of its
            ' centroid.
            qsred1 = jb * jh1 * jh1 / 2 + qb * jh0 * (jh0 / 2 + jh1) + jb_ * jhf * (jh1 + jh0 + jhf / 2) + sh1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Sred = b1*h1*h1*0.5+b*h0*(h0/2+h1)+bf*hf*(h1+h0+hf/2)+A*As*а+A*As'*(h-a') =" & VB6.Format(qsred1, "0.0##") & "см3" & vbCrLf
        End If
        If _Toolbar4_Button3.Checked = True Then 'stc 2-стенка
            qsred1 = qb * jh0 * jh0 / 2 + jb_ * jhf * (jh0 + jhf / 2) + sh1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Sred = b*h0*h0/2+bf*hf*(h0+hf/2)+A*As*а+A*As'*(h-a') =" & VB6.Format(qsred1, "0.0##") & "см3" & vbCrLf
        End If

        If _Toolbar4_Button4.Checked = True Then 'stc0
            ' qh - jh0 is the height of the lower jb-wide part, so the qb web's centroid sits at
            ' jh0/2 above it.
            qsred1 = jb * (qh - jh0) * (qh - jh0) / 2 + qb * jh0 * (jh0 / 2 + (qh - jh0)) + sh1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Sred = b1*(h-h0)*(h-h0)*0.5+b*h0*(h0/2+(h-h0))+A*As*а+A*As'*(h-a') =" & VB6.Format(qsred1, "0.0##") & "см3" & vbCrLf
        End If

        Text5.Text = Text5.Text + "Sred = " & VB6.Format(qsred1, "0.0##") & "см3" & vbCrLf
    End Sub

    Private Sub kot_4()
        ' Axial tension without significant bending (qdsvn < 0, qm_1 <= 1) is checked against
        ' Ncrc. Every other case is checked as bending against Mcrc.
        If (kwall1 = 1 Or (Command() = "svaya" And kcom < 3)) And qm_1 <= 1 And qdsvn < 0 Then
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Расчетное растягивающее усилие N = " & VB6.Format(qdsvn / 1000, "0.0") & "т" & vbCrLf
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие (8.117) Ncrc > |N|/К = " & VB6.Format(Math.Abs(qdsvn / Val(kprklkf1.Text)) / 1000, "0.0") & "т" & vbCrLf
            ' |N|/K is compared with Ncrc; e.g. N = -30000, K = 1.2 gives 25000, which is below
            ' Ncrc = 28000, so no crack-opening step is needed. FromOle(&HFF00) is green.
            If Math.Abs(qdsvn) / Val(kprklkf1.Text) < qncrc Or qdsvn = 0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется - расчет по раскрытию трещин не требуется" & vbCrLf
                Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                Text23.Text = "М < Mcrc"
                Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                Text24.Text = "М < Mcrc"
                qkitr = 0
                qkitr1 = 0
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Неравенство не выполняется - требуется расчет по раскрытию трещин" & vbCrLf
                ' ikot4 is only ever set to 1 here, never cleared, so whoever relies on it must
                ' reset it before the check.
                ikot4 = 1
            End If
        Else
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие (8.116) Mcrc > М/К = " & VB6.Format(qm_1 / Val(kprklkf1.Text), "0.0") & "кг*см" & vbCrLf
            ' The comparison is strict, so M/K equal to Mcrc still requires the crack-opening
            ' calculation.
            If qm_1 / Val(kprklkf1.Text) < qmcrc1 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется - расчет по раскрытию трещин не требуется" & vbCrLf
                Text5.Text = Text5.Text + "М/K < Mcrc - расчет по раскрытию трещин не требуется" & vbCrLf
                Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                Text23.Text = "М < Mcrc"
                Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                Text24.Text = "М < Mcrc"
                qkitr = 0
                qkitr1 = 0
            Else
                ikot4 = 1
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - требуется расчет по раскрытию трещин" & vbCrLf
                Text5.Text = Text5.Text + "М/K >= Mcrc - требуется расчет по раскрытию трещин" & vbCrLf
            End If
        End If
    End Sub
End Class
End Namespace
