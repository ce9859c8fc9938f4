' Checks a reinforced concrete member under axial force and bending as an eccentrically compressed
' section, either writing a step-by-step report or silently searching for the required
' reinforcement area. The routine vnec reads form-level values (force qdsvn, moment qm, section
' sizes qb, qh and qh0, strength qrb and the Combo2 value) and form controls. It then runs a fixed
' chain: eccentricity, effective length and slenderness, critical force and moment magnification,
' required steel area, and finally the capacity check. Results go back through shared fields such
' as qsvon (demand over capacity), qasvn, qmvn, kpapvn and krpvn, and report text is appended to
' Form3.R1 and Text5.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' ikonvnec = 0 is the reported run and 1 starts a silent search from a near-zero trial area.
	''' The routine sets 2 itself during that search so the required area is no longer taken from
	''' the formulas but grown by 5% per pass. kcom (1 or 2) picks the load case whose per-case
	''' eccentricity fields are filled and whose heading is printed.
	''' </summary>
	Private Sub vnec()
		
		Dim svsr As Double
		Dim qpp As Double, qkm As Double, qea0 As Double, qpasvn As Double, qeax As Double
		Dim qrdlk As Double, qgib As Double, svsh As Double, qmaa As Double
		Dim qbe As Double, qfl As Double, qjest As Double, qncr As Double, qnv As Double, qvvod As Double
		Dim qan As Double, qam1 As Double, qa11 As Double, qekf As Double, qek As Double, qans As Double, qank As Double
		Dim qn999 As Double
		
		'======================================================================
		If ikonvnec = 1 Then
			'При расчете подколонника насыщение дает неуверенную работу расчета——————————
			qrkn = 1
			' In search mode qpp starts as the area of one bar of diameter 0.01, about 7.9e-5, so
			' the first pass has practically no steel and the area from the formulas takes over at
			' LCRE4.
			qrdn = 0.01
			'——————————————————————————————————————————————————————
		End If
		' qmvn is cleared first, so a call that exits on a non-positive force leaves it at zero.
		qmvn = 0
		' qkm keeps the incoming moment, because qm may be raised to N*e below; the success and
		' search paths restore it from here.
		qkm = qm
		' Area of qrkn bars of diameter qrdn with 3.1415 for pi; for example 4 bars of 2.0 give
		' 4*4/4*3.1415 = 12.57.
		qpp = qrkn * qrdn ^ 2 / 4 * 3.1415
		
		' With a zero or negative force, e0 = M/N has no meaning, so nothing is computed or
		' reported.
		If qdsvn <= 0 Then
			Exit Sub
		End If
		
		
		' Headings are written only in the reported run; the text depends on whether a pile
		' (iarm_sva not 0), a pedestal (ivn = 0) or a general member is checked, and on the load
		' case.
		If ikonvnec = 0 Then
			If iarm_sva = 0 Then 
				If ivn = 0 Then 
					If kcom = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "<< Расчет подколонника на Мх (как внецентренно сжатого элемента) >>" & vbCrLf & vbCrLf
					If kcom = 2 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "<< Расчет подколонника на Мy (как внецентренно сжатого элемента) >>" & vbCrLf & vbCrLf
					If kcom = 1 Then Text5.Text = Text5.Text & vbCrLf & "Расчет подколонника на Мх (как внецентренно сжатого элемента)"
					If kcom = 2 Then Text5.Text = Text5.Text & vbCrLf & "Расчет подколонника на Мy (как внецентренно сжатого элемента)"
				Else
					Form3.R1.Text = Form3.R1.Text & vbCrLf & "<< Расчет внецентренно сжатого элемента >>" & vbCrLf & vbCrLf
				End If 
			Else
				If kcom = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "<< Расчет сваи на Nmax (как внецентренно сжатого элемента) >>" & vbCrLf & vbCrLf
				If kcom = 2 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "<< Расчет сваи на Nmin (как внецентренно сжатого элемента) >>" & vbCrLf & vbCrLf
				If kcom = 1 Then Text5.Text = Text5.Text & vbCrLf & "Расчет сваи на Nmax (как внецентренно сжатого элемента)"
				If kcom = 2 Then Text5.Text = Text5.Text & vbCrLf & "Расчет сваи на Nmin (как внецентренно сжатого элемента)"
			End If
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "[Расчет внецентренно сжатого элемента согласно требованийСП63.13330.2012 п.8.1.14...8.1.16]" & vbCrLf & vbCrLf
		End If
		
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Заданный эксцентриситет e0 = M/N = " & VB6.Format(qm / qdsvn, "0.0##") & "см" & vbCrLf
		
		'======================================================================
		qea0 = qm / qdsvn
		' svsr ends up as the largest accidental eccentricity among length/600, h/30 and 1; for
		' example a length of 300 and h = 40 give 0.5, 1.33 and 1, so ea = 1.33.
		svsr = 0
		
		' e0 and, further down, ea are stored per load case so they remain available after this
		' call.
		If kcom = 1 Then qea0_cos1 = qea0
		If kcom = 2 Then qea0_cos2 = qea0
		
		
		qpasvn = qdsvl / 600
		'=========================================================================================================
		If qpasvn > svsr Then
			svsr = qpasvn
		End If
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Cлучайный эксцентриситет ea1 = hог/600 = " & VB6.Format(qpasvn, "0.0#") & "см" & vbCrLf
		'=========================================================================================================
		
		qpasvn = qh / 30
		'=========================================================================================================
		If qpasvn > svsr Then
			svsr = qpasvn
		End If
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Cлучайный эксцентриситет ea2 = h/30 = " & VB6.Format(qpasvn, "0.0#") & "см" & vbCrLf
		'=========================================================================================================
		
		qpasvn = 1
		'=========================================================================================================
		If qpasvn > svsr Then
			svsr = qpasvn
		End If
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Cлучайный эксцентриситет ea3 = 1см" & vbCrLf
		'=========================================================================================================
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем большее значение eа =" & VB6.Format(svsr, "0.0#") & "см" & vbCrLf
		If ikonvnec = 0 Then Text5.Text = Text5.Text & "Экцентриситет eа =" & VB6.Format(svsr, "0.0#") & "см" & vbCrLf
		
		'=========================================================================================================
		
		qeax = svsr
		If kcom = 1 Then qeax_cos1 = qeax
		If kcom = 2 Then qeax_cos2 = qeax
		
		' When the checkbox marks the member as part of a statically indeterminate structure, e is
		' the larger of e0 and ea; otherwise ea is added to e0.
		If vnecent_sluch.Checked = True Then
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Колонна является элементом статически неопределимой конструкции" & vbCrLf
			If qea0 > svsr Then
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Cлучайный эксцентриситет ea<e0" & vbCrLf
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Расчетный эксцентриситет (е) принимаем е=е0" & vbCrLf
				svsr = qea0
			Else
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Cлучайный эксцентриситет ea>e0" & vbCrLf
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Расчетный эксцентриситет (е) принимаем е=еa" & vbCrLf
				svsr = svsr
			End If
		Else
			' With N > 0 this makes e*N = M + ea*N, which is always above M, so the moment
			' correction below always applies on this path.
			svsr = svsr + qea0
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Суммарный эксцентриситет e = ea+e0 = " & VB6.Format(svsr, "0.0#") & "см" & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "Суммарный эксцентриситет e = ea+e0 = " & VB6.Format(svsr, "0.0#") & "см" & vbCrLf
		End If
		qmvn = qm
		' Raises the moment to N*e so the design moment is never below the one implied by the
		' chosen eccentricity; for example N = 100000 and e = 2.5 turn M = 200000 into 250000.
		If qm < svsr * qdsvn Then
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Корректируем значение расчетного момента с учетом случайного экцентриситета" & vbCrLf
			qm = svsr * qdsvn
			qmvn = qm
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "М = N*e =" & VB6.Format(qm, "0.0#") & "кг*см" & vbCrLf
		End If
		
		' =========================================================
		
		If Command() = "svaya" Then 
			' Effective length: for a pile (program started with the "svaya" argument) it is 1.2
			' times the length or the length itself; a pedestal uses twice the length, and any
			' other member multiplies it by the coefficient typed into Text1(9).
			If iarm_sva = 0 Then 
				qrdlk = qdsvl * 1.2
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем расчетную длину L0 = hог*1.2 = " & VB6.Format(qrdlk, "0.0#") & "см" & vbCrLf
				If ikonvnec = 0 Then Text5.Text = Text5.Text & "Расчетная длина L0 = L*1.2 = " & VB6.Format(qrdlk, "0.0#") & "см" & vbCrLf
			Else
				qrdlk = qdsvl
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем расчетную длину L0 = hог = " & VB6.Format(qrdlk, "0.0#") & "см" & vbCrLf
			End If 
			' =========================================================
		ElseIf ivn = 0 Then 
			qrdlk = qdsvl * 2
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем расчетную длину L0 = hог*2 = " & VB6.Format(qrdlk, "0.0#") & "см" & vbCrLf
		Else
			qrdlk = qdsvl * Val(Text1(9).Text)
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Коэффициет расчетной длины Крд = " & VB6.Format(Val(Text1(9).Text), "0.0#") & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем расчетную длину L0 = hог*Крд = " & VB6.Format(qrdlk, "0.0#") & "см" & vbCrLf
		End If
		
		' Slenderness L0/h decides whether moment magnification is needed; below 4 the moment is
		' used unchanged.
		qgib = qrdlk / qh
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Гибкость элемента L0/h = " & VB6.Format(qgib, "0.0#") & vbCrLf
		If qgib < 4 Then
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Гибкость элемента L0/h<4, принимаем коэффициенты nv=1 и nh=1" & vbCrLf

			' qvvod is the design moment Mr used by every later step, in both slenderness
			' branches.
			qnv = 1
			qvvod = qm * qnv
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение расчетного момента с учетом коэффициентов nv и nh:" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Mr = M*nv = " & VB6.Format(qvvod, "0") & "кг*см" & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "Mr(расчетный) = " & VB6.Format(qvvod, "0") & "кг*см" & vbCrLf
		Else
			' The ratio les / Text20 value is printed as Es/Eb; it goes into a shared field, so it
			' outlives this call.
			qalf = les / Val(Text20.Text)
			svsh = 0
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Площадь растянутой арматуры Аs = " & VB6.Format(qpp, "0.0##") & "см2" & vbCrLf

			If ikonvnec = 0 Then
				If Not hkdj.Checked Or ktra = 1 Then
					Form3.R1.Text = Form3.R1.Text & "Сжатую арматуру не учитываем" + vbCrLf
				End If
				If hkdj.Checked And ktra = 0 Then
					Form3.R1.Text = Form3.R1.Text & "Площадь сжатой арматуры Аs' = " & VB6.Format(qpp, "0.0##") & "см2" & vbCrLf
				End If
			End If

			' Counting compressed steel (hkdj checked and ktra = 0) doubles the steel ratio, since
			' the same area qpp is assumed on both faces; As = 4, b = 30, h = 40 and a ratio of 7
			' give 0.023 one-sided and 0.047 two-sided.
			If Not hkdj.Checked Or ktra = 1 Then
				qmaa = qpp / qb / qh * qalf
			End If
			If hkdj.Checked And ktra = 0 Then
				qmaa = qpp * 2 / qb / qh * qalf
			End If
			If ikonvnec = 0 Then
				If Not hkdj.Checked Or ktra = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение ma = As/b/h*Es/Eb = " & VB6.Format(qmaa, "0.0##") & vbCrLf
				If hkdj.Checked And ktra = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение ma = (As+As')/b/h*Es/Eb = " & VB6.Format(qmaa, "0.0##") & vbCrLf
			End If
			'======================================================================
			qrmmaxcrc3 = qm - qm * Val(Text1(28).Text)
			' The relative eccentricity e/h is clamped to 0.15..1.5 before it enters the stiffness
			' formula; e = 3 with h = 40 gives 0.075, which is raised to 0.15.
			qbe = svsr / qh
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент бе = e/h = " & VB6.Format(svsr / qh, "0.0##") & vbCrLf
			If qbe < 0.15 Then
				qbe = 0.15
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Полученное значение бе < 0.15, принимаем бе = 0.15" & vbCrLf
			End If
			If qbe > 1.5 Then
				qbe = 1.5
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Полученное значение бе > 1.5, принимаем бе = 1.5" & vbCrLf
			End If
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент от действия расчетных продолжительных и постоянных нагрузок Ml = " & VB6.Format(qm - qrmmaxcrc3, "0.0##") & "кг*см" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент от действия расчетных кратковременных нагрузок Msh = " & VB6.Format(qrmmaxcrc3, "0.0##") & "кг*см" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Расчетный момент от действия всех расчетных нагрузок M = " & VB6.Format(qm, "0.0##") & "кг*см" & vbCrLf
			' With k the Text1(28) value, Msh = M(1-k) and Ml = M*k, so fl = 1 + k; k = 0.6 gives
			' fl = 1.6, and any k above 1 is capped at fl = 2.
			qfl = 1 + (qm - qrmmaxcrc3) / qm
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент fl (учитывает влияние длительного действия нагрузки на прогиб элемента:" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "fl = 1+Ml/M = " & VB6.Format(qfl, "0.0##") & vbCrLf
			If qfl > 2 Then
				qfl = 2
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Полученное значение fl>2, принимаем fl = 2" & vbCrLf
			End If
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Жесткость железобетонного элемента в предельной стадии:" & vbCrLf
			' Stiffness D combines a concrete term reduced by fl and the eccentricity with a steel
			' term 0.175*ma*((h0-a')/h)^2, where a' is read from Text1(25).
			qjest = Val(Text20.Text) * qb * qh ^ 3 * (0.0125 / qfl / (0.3 + qbe) + 0.175 * qmaa * ((qh0 - Val(Text1(25).Text)) / qh) ^ 2)
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "D = Eb*b*h*h*h*(0.0125/fl/(0.3+бе)+0.175*ma*(h0-a')/h*(h0-a')/h) = " & VB6.Format(qjest, "0") & "кг*см2" & vbCrLf
			' 9.8696... is pi squared, so Ncr = pi^2*D/L0^2; a longer L0 lowers Ncr quadratically.
			qncr = 9.86960439738358 * qjest / qrdlk ^ 2
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Условная критическая сила (формула 8.15):" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Ncr = Pi*Pi*D/L0/L0 = " & VB6.Format(qncr, "0") & "кг" & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "Ncr = " & VB6.Format(qncr, "0") & "кг" & vbCrLf
			' Only the reported run stops here, with qsvon = N/Ncr of 1 or more. Reaching the nv
			' formula with Ncr <= N would give a zero or negative denominator.
			If qncr <= qdsvn And ikonvnec = 0 Then
				If qncr > 0 Then qsvon = qdsvn / qncr
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "N > Ncr - необходимо увеличить размеры сечения !" & vbCrLf
				If ikonvnec = 0 Then Text5.Text = Text5.Text & "N > Ncr - необходимо увеличить размеры сечения !" & vbCrLf
				GoTo LCR3
			End If
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Коэффициенты nv и nh вычисляем по формуле 8.14" & vbCrLf
			' nv = 1/(1 - N/Ncr); N/Ncr = 0.2 gives nv = 1.25, so Mr = 1.25*M.
			qnv = 1 / (1 - qdsvn / qncr)
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "nv = nh = 1/(1-N/Ncr) = " & VB6.Format(qnv, "0.0####") & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "nv = nh = " & VB6.Format(qnv, "0") & vbCrLf
			qvvod = qm * qnv
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение расчетного момента с учетом коэффициентов nv и nh:" & vbCrLf
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Mr = M*nv = " & VB6.Format(qvvod, "0") & "кг*см" & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "Mr(расчетный) = " & VB6.Format(qvvod, "0") & "кг*см" & vbCrLf
		End If

		' The relative moment Am = Mr/(Rb*b*h0^2) is compared with Ar below and drives the area
		' formulas.
		qa0 = qvvod / qrb / qb / qh0 ^ 2

		If ikonvnec = 0 Then
			Form3.R1.Text = Form3.R1.Text & "Определяем значение Ам" & vbCrLf
			Form3.R1.Text = Form3.R1.Text & "Ам = Мr/Rb/b/h0/h0 = " & VB6.Format(qa0, "0.0####") & vbCrLf
		End If

		' =====================================================================
		qsr = Val(hthy(4).Text) / (1 + Val(Combo2.Text) / les / Val(hthy(2).Text))
		' serr is cleared on each call so a factor from an earlier run is never printed.
		serr = ""
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Граничная относительная высота сжатой зоны (формула 8.1)" + vbCrLf


		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Er = " & VB6.Format(Val(hthy(4).Text), "0.0000") & "/(1+Rs/Es/" & VB6.Format(Val(hthy(2).Text), "0.0000") & ") = " & VB6.Format(qsr, "0.0####") + vbCrLf
		' Command8 values 7, 8 and 9 scale the boundary height Er by 0.85, 0.7 and 0.5, and serr
		' holds the printed factor; any other value leaves Er unchanged.
		If Val(Command8.Text) = 7 Then qsr = qsr * 0.85 : serr = "0.85"
		If Val(Command8.Text) = 8 Then qsr = qsr * 0.7 : serr = "0.7"
		If Val(Command8.Text) = 9 Then qsr = qsr * 0.5 : serr = "0.5"
		If serr <> "" And ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Согласно требований СП 14.13330.2011 п.6.7.2 с учетом поправочного коэффициента " & serr & " Er=" & VB6.Format(qsr, "0.0####") & s13
		' Ar = Er*(1 - 0.5*Er); for example Er = 0.5 gives 0.375.
		qar = qsr * (1 - 0.5 * qsr)
		If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Значение Аr = Er*(1-0.5*Er) = " & VB6.Format(qar, "0.0####") & vbCrLf
		' Only the reported run stops at Am >= Ar, with qsvon = Am/Ar; the silent modes go on to
		' compute an area.
		If qa0 >= (qar) And ikonvnec = 0 Then
			If qar > 0 Then qsvon = (qa0 / qar)
			If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" & vbCrLf
			If ikonvnec = 0 Then Text5.Text = Text5.Text & "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" & vbCrLf
		Else
			' =====================================================================
			If Not hkdj.Checked Or ktra = 1 Then
				' 1 - 2*Am < 0 would put a negative number under the square root, so the call ends
				' with qsvon above 1 by the excess; this exit applies in every mode.
				If 1 - 2 * qa0 < 0 Then
					qsvon = 1 + Math.Abs(1 - 2 * qa0)
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Предельная работа сечения - 1-2*Am < 0, необходимо увеличение размеров сечения или класса бетона !" & vbCrLf
					If ikonvnec = 0 Then Text5.Text = Text5.Text + "Предельная работа сечения - 1-2*Am < 0, необходимо увеличение размеров сечения или класса бетона !" & vbCrLf
					GoTo LCR3
				End If
				' The relative height is 1 - sqrt(1 - 2*Am); Am = 0.32 gives 0.4, and the steel
				' carries the compression-zone force minus N, so a negative result means no
				' tension steel is needed. Mode 2 keeps the grown trial area.
				If ikonvnec <> 2 Then qasvn = ((1 - Math.Sqrt(1 - 2 * qa0)) * qrb * qb * qh0 - qdsvn) / Val(Combo2.Text)
				If ikonvnec = 0 Then
					Form3.R1.Text = Form3.R1.Text & "Определяем требуемую площадь Аs1,треб:" & vbCrLf
					Form3.R1.Text = Form3.R1.Text & "Аs1,треб = ((1-корень(1-2*Ам))*Rb*b*h0-N)/Rs = " & VB6.Format(qasvn, "0.0#") & "см2" & vbCrLf
				End If

			Else
				' Symmetric steel: An, Am1, v = a'/h0, E1 capped at 1, Ass and E follow the
				' printed formulas; qan and qank are reused later at LCRE4 within the same call.
				qan = qdsvn / qrb / qb / qh0
				qam1 = (qvvod + qdsvn * (qh0 - Val(Text1(25).Text)) / 2) / qrb / qb / qh0 / qh0
				qa11 = Val(Text1(25).Text) / qh0
				qekf = (qan + qsr) / 2
				qek = qekf
				If qekf > 1 Then qek = 1
				qans = (qam1 - qek * (1 - qek / 2)) / (1 - qa11)
				qank = (qan * (1 - qsr) + 2 * qans * qsr) / (1 - qsr + 2 * qans)
				If ikonvnec = 0 Then
					Form3.R1.Text = Form3.R1.Text & "Относительная величина продольной силы:" & vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Значение Аn = N/Rb/b/h0 = " + VB6.Format(qan, "0.0###") + vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Коэффициент Аm1 = (Mr+N*(h0-a')/2)/Rb/b/h0/h0 = " + VB6.Format(qam1, "0.0###") + vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Коэффициент v = a'/h0 = " + VB6.Format(qa11, "0.0###") + vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Коэффициент E1 = (An+Er)/2 = " + VB6.Format(qekf, "0.0###") + vbCrLf
					If qekf > 1 Then Form3.R1.Text = Form3.R1.Text + "При E1 > 1 принимаем Е1 = 1" + vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Значение Аss = (Am1-E1*(1-E1/2))/(1-v) = " + VB6.Format(qans, "0.0###") + vbCrLf
					Form3.R1.Text = Form3.R1.Text + "Значение E = (An*(1-Er)+2*Ass*Er)/(1-Er+2*Ass) = " + VB6.Format(qank, "0.0###") + vbCrLf
				End If
				' When the relative force An is within Er, An itself stands for the zone height;
				' otherwise the interpolated E (qank) is used.
				If qan <= qsr Then
					If ikonvnec <> 2 Then qasvn = qrb * qb * qh0 * (qam1 - qan * (1 - qan / 2)) / Val(Combo2.Text) / (1 - qa11)
					If ikonvnec = 0 Then
						Form3.R1.Text = Form3.R1.Text + "При An <= Er определяем требуемую площадь Аs1,треб:" + vbCrLf
						Form3.R1.Text = Form3.R1.Text & "Аs1,треб = Rb*b*h0*(Am1-An*(1-An/2))/Rs/(1-v) = " & VB6.Format(qasvn, "0.0#") & "см2" & vbCrLf
					End If
				Else
					If ikonvnec <> 2 Then qasvn = qrb * qb * qh0 * (qam1 - qank * (1 - qank / 2)) / Val(Combo2.Text) / (1 - qa11)
					If ikonvnec = 0 Then
						Form3.R1.Text = Form3.R1.Text + "При An > Er определяем требуемую площадь Аs1,треб:" + vbCrLf
						Form3.R1.Text = Form3.R1.Text & "Аs1,треб = Rb*b*h0*(Am1-E*(1-E/2))/Rs/(1-v) = " & VB6.Format(qasvn, "0.0#") & "см2" & vbCrLf
					End If
				End If

			End If

			' =====================================================================
LCRE12:
			' Only the reported run compares the required area with the provided one; the search
			' modes go straight to the capacity check.
			If ikonvnec <> 0 Then
			Else
				' Without a fixed bar diameter (ks77 not 1), a shortfall raises the counter
				' kpapvn, sets krpvn and ends the call; ksvpl1 = -333 makes a fixed diameter
				' behave the same way.
				If qasvn > qpp And Not (ks77 = 1) Then
					kpapvn = kpapvn + 1
					krpvn = 1
					GoTo LCR3
				End If
				If qasvn > qpp And ks77 = 1 And ksvpl1 = -333 Then
					kpapvn = kpapvn + 1
					krpvn = 1
					GoTo LCR3
				End If
				' With a fixed diameter the shortfall is reported and qsvon = required/provided,
				' for example 6.3/5.0 = 1.26.
				If qasvn > qpp And ks77 = 1 Then
					If qpp > 0 Then qsvon = (qasvn / qpp)
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Заданный диаметр не проходит по расчету !" & vbCrLf
					If ikonvnec = 0 Then Text5.Text = Text5.Text & "Заданный диаметр не проходит по расчету !" & vbCrLf
					GoTo LCR3
				End If
				'======================================================================
				If izgib = 1 Then
					If Not (ks77 = 1) And qpp > 0 Then Form3.R1.Text = Form3.R1.Text & "As1,треб не превышает As,треб" + vbCrLf
					If ks77 = 1 And qpp > 0 Then Form3.R1.Text = Form3.R1.Text & "As1,треб не превышает As,фак" + vbCrLf
				End If
			End If


LCRE4:
			' In the search modes the trial area becomes the provided area for the capacity check;
			' the search loop below jumps back here after each 5% increase.
			If ikonvnec <> 0 Then qpp = qasvn
			If (Not hkdj.Checked Or ktra = 1) Then
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны (формула 8.12):" & vbCrLf
				' The zone height comes from force balance; if x/h0 exceeds Er, x is recomputed
				' with the formula that lets the steel stress vary with x.
				qn999 = (qdsvn + Val(Combo2.Text) * qpp) / qrb / qb
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "х = (N+Rs*As)/Rb/b = " & VB6.Format(qn999, "0.0#") & "см" & vbCrLf
				If ikonvnec = 0 Then Text5.Text = Text5.Text & "Высота сжатой зоны х = " & VB6.Format(qn999, "0.0#") & "см" & vbCrLf
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие Er < x/h0 = " & VB6.Format(qn999 / qh0, "0.0#") & vbCrLf

				If qsr < qn999 / qh0 Then
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется - корректируем значение х (формула 8.13)" & vbCrLf
					qn999 = (qdsvn + Val(Combo2.Text) * qpp * (1 + qsr) / (1 - qsr)) / (qrb * qb + 2 * Val(Combo2.Text) * qpp / qh0 / (1 - qsr))
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "х = (N+Rs*As*(1+Er)/(1-Er))/(Rb*b+2*Rs*As/h0/(1-Er)) = " & VB6.Format(qn999, "0.0#") & "см" & vbCrLf
					If ikonvnec = 0 Then Text5.Text = Text5.Text & "Скорректированное х = " & VB6.Format(qn999, "0.0#") & "см" & vbCrLf
				Else
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - значение х не корректируем" & vbCrLf
				End If
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Вычисляем проверку несущей способности сечения:" & vbCrLf
				' Capacity Mu is the concrete moment about the steel minus N/2 times the lever
				' h0-a'; qsvon = Mr/Mu is set only when Mu is positive.
				qn999 = (qrb * qb * qn999 * (qh0 - 0.5 * qn999) - qdsvn / 2 * (qh0 - Val(Text1(25).Text)))
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Mr <= Rb*b*x*(h0-0.5*x)-N/2*(h0-a') = " & VB6.Format(qn999, "0.0#") & "кг*см" & vbCrLf
				If qn999 > 0 Then qsvon = (qvvod / qn999)
			Else

				' With symmetric steel the zone height comes from An or E found earlier, and the
				' steel force Rs*As adds to the capacity.
				If qan <= qsr Then
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "При An <= Er определяем высоту сжатой зоны по формуле:" & vbCrLf
					qn999 = qan * qh0
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text + "х = Ann*h0 = " + VB6.Format(qn999, "0.0#") + "см" + vbCrLf
				Else
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "При An > Er определяем высоту сжатой зоны по формуле:" & vbCrLf
					qn999 = qank * qh0
					If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "х = E*h0 = " & VB6.Format(qn999, "0.0#") & "см" & vbCrLf
				End If
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text + "Вычисляем проверку несущей способности сечения:" & vbCrLf
				qn999 = (qrb * qb * qn999 * (qh0 - 0.5 * qn999) + (Val(Combo2.Text) * qpp - qdsvn / 2) * (qh0 - Val(Text1(25).Text)))
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text + "Mr <= Rb*b*x*(h0-0.5*x)+(Rsc*As-N/2*(h0-a') = " + VB6.Format(qn999, "0.0#") + "кг*см" + vbCrLf
				If qn999 > 0 Then qsvon = (qvvod / qn999)
			End If

			' On success qm returns to its incoming value and kpapvn is reset to 0.
			If qvvod <= qn999 Then
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется - прочность сечения обеспечена" & vbCrLf
				qm = qkm

				kpapvn = 0
				GoTo LCR3

			Else
				' Search modes: a negative area is reset to 0.001 and then grown 5% per pass while
				' the grown value stays within 4*b (b = 30 allows up to 120). Each pass restores
				' qm and rechecks from LCRE4, and ikonvnec stays 2 after the call. Past the limit
				' the run falls through to the failure text.
				If ikonvnec <> 0 Then
					If qasvn < 0 Then
						qasvn = 0.001
					End If
					If qasvn * 1.05 > qb * 4 Then
					Else
						qasvn *= 1.05
						ikonvnec = 2
						qm = qkm
						GoTo LCRE4
					End If
				End If
				' qsvon = -1 marks a section whose computed capacity is not positive.
				If qn999 <= 0 Then qsvon = -1
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - прочность нормального сечения не обеспечена!" + vbCrLf
				If ikonvnec = 0 Then Text5.Text = Text5.Text & "Прочность нормального сечения не обеспечена!" & vbCrLf
				If ikonvnec = 0 Then Form3.R1.Text = Form3.R1.Text & "Требуется увеличение класса бетона или размеров сечения" + vbCrLf
				' When the program was started with a command-line argument, Text3 names the
				' failure for a pedestal (iarm_sva = 0) or for a pile.
				If Command() <> "" And ikonvnec = 0 And iarm_sva = 0 Then Text3.Text = "Разрушение подколонника"
				If Command() <> "" And ikonvnec = 0 And iarm_sva <> 0 Then Text3.Text = "Разрушение сваи"

			End If
		End If
LCR3:
	End Sub
End Class
End Namespace
