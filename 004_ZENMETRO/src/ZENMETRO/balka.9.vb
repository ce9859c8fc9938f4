Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Shared handler for the cmdrasch control array: Index 0 starts section selection (podbor) or,
	''' while a selection is running, asks it to stop. Index 1 runs the full calculation.
	''' </summary>
	Private Sub cmdrasch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdrasch.Click
		Dim Index As Short = cmdrasch.GetIndex(eventSender)
		
		' Working locals. qn is the bar count and qshag the spacing in mm for the current index.
		' kolfix/shagfix, when nonzero, force count and spacing during a compressed-bar
		' reselection. qasvn12/qasvn11 are the required tensile/compressed areas. qvq/qft park the
		' tensile values while the compressed pass runs.
		Dim qn, kolfix, ed, qshag, shagfix, ir, ie, ir1, k13, k14, n1, kch1 As Short
		Dim qa, akp2, irepeat, akm2 As Short
		Dim qasvn12, qasvn11, nm0, nm, am, asa, qvq, qft As Double
		Dim qrdv1, qrdn1, qrkv1, qrkn1, qrshv11, qrshv2, qrshn2, qmm122 As Double
		Dim qm0, qx11, qpery, qx00, qkgf, qksv120, qb0, qb1, qh19, dehuehf, qh00 As Double
		Dim think, kikt441, kikt442, qmmm, gin11sp20040 As Double
		Dim ss1, bd, be, t11, t112, t12, t122, t13, t132, t111, t121, t131 As String
		Dim syscheck1, s1_proc, sxz1 As String
		
		' The ogne1 routine runs only from the calculate button, with iogne = -1, moment
		' calculation enabled and mn_progib(1) checked.
		If iogne = -1 And mn_progib(1).Checked = True And Index = 1 And dfr.Checked = True Then
			ogne1()
		End If
		
		' s13 is the line break appended after every line written to Text5 and Form3.R1 below.
		s13 = vbCrLf
		Call less_()
		qa0 = 0
		' Single-line If: kwall1 is set to 1 only in the Then branch, and the Else leaves kwall1
		' untouched, so a value set earlier survives when ivn becomes 0.
		If Text1(8).Visible = True And Val(Text1(8).Text) <> 0 And kfw = 9960 Then ivn = 1 : kwall1 = 1 Else ivn = 0
		' With kmlr = 1 and no command-line argument, no Combo1(1) and no ivn mode, the work is
		' delegated to pro and nothing below runs.
		If kmlr = 1 And Combo1(1).Visible = False And Command = "" And ivn = 0 Then
			pro()
			Exit Sub
		End If
		
		If dfr.Checked = False And efr.Checked = False Then
			MsgBox("Расчет на поперечную силу и момент отключены пользователем !", MsgBoxStyle.Information, "Расчет")
			Exit Sub
		End If
		
		' When a longitudinal force is entered in Text1(8) under kfw = 9960, its long-term
		' coefficient in Text1(10) must be nonzero or the run stops before any state is changed.
		If Val(Text1(8).Text) <> 0 And Val(Text1(10).Text) = 0 And kfw = 9960 Then MsgBox("Задайте коэффициент длительной части для продольной силы (N)!", MsgBoxStyle.Information, "Расчет") : Exit Sub
L0: 
		qh00 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
		
		' kcom counts runs started with a command-line argument. Many branches below compare it
		' with 2, 3, 4, 6 and >6 to choose the pile/wall behaviour of each successive run.
		If Command <> "" Then kcom = kcom + 1
		akm2 = 0
		
		'подбор сечения
		If Index = 0 And kpod = 0 Then
			ch3jk()
			If ikons <> 0 And kfw <> 9960 Then
				MsgBox("Недоступно для многопролетной балки.", 64, "Подбор сечения")
				Exit Sub
			End If
			
			If _Toolbar4_Button1.Checked = False Then
				MsgBox("Доступно только для прямоугольного сечения.", 64, "Подбор сечения")
				Exit Sub
			End If
			podbor()
			Exit Sub
		End If
		
		If ivn = 1 And ivn1 = 0 Then ivnivn() : Exit Sub
		
		If kpod = 1 Then
			System.Windows.Forms.Application.DoEvents()
			cmdrasch(0).Enabled = True
		End If
		
		If kfw = 9960 Then keeer = 0
		
		If Index = 0 And kpod <> 0 Then kpod = -2 : Exit Sub
		
		Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		
		' The graph and Text7(40) are cleared only outside selection, so a selection run does not
		' blank the display on every iteration.
		If kpod = 0 Then
			Text7(40).Visible = False
			Graf1.Clear(System.Drawing.Color.White)
		End If
		krss = 0
		Option6.Checked = True
		
		scaption = Frame2.Text
		
		' obmen is called in pairs. The exit paths L2, L8, L10 and L27 repeat this same condition
		' so that an early return makes the matching call.
		If krs > 0 And ktr = 0 And Not kot = 4 And dfr.Checked = True Then obmen()
		kkonzs = 0
		If kpaptr1 = 0 Then kpaptr = 0
		ksvpl1 = 0
		
' L1 is the re-entry point for the span-moment pass, the final support-moment check and the
' crack-driven reruns. Each starts by reloading sys9 and calling dkd.
L1: 
		sys9 = sys8
		
		Call dkd()
		
		If kpod <> 1 Then Text5.Visible = True
		Image3.Visible = False
		GoTo L3
		
' L2 is the common bail-out after an input error: it makes the paired obmen call for two-sided
' runs and returns.
L2: 
		If (krs > 2) And ktr = 0 Then obmen()
		If (Option4.Checked = True Or Option6.Checked = True) And (krs = 2 Or krs = 1) And ktr = 0 Then obmen()
		Exit Sub
		
L3: 
		' Results of a previous pass are cleared so that a failed branch cannot report stale
		' areas, diameters or spacings. qrkn/qrkv survive only when kazk <> 0.
		kvz = 0
		
		qfaf = 0
		qfavf = 0
		
		qrkp = 0
		
		krzv = 0
		
		qrdv = 0
		qrshv1 = 0
		
		qrdn = 0
		qrshn1 = 0
		
		If kazk = 0 Then
			qrkn = 0
			qrkv = 0
		End If
		
		Text5.Refresh()
		Text3.Refresh()
		Text4.Refresh()
		Text6.Refresh()
		
		kta = 0
		'расчетная часть
		kprov = 0
		' proverka sets kprov = 1 on invalid input, and the run stops right after the optional xxx
		' call.
		Call proverka()
		
		If dsys6 <> 1 Then If izaplent = 0 Then xxx()
		If kprov = 1 Then Exit Sub
		
		Call roror()
		
		If dsys66 <> 1 Then If izaplent = 0 Then xxx()
		
		syscheck1 = ""
		
		Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		
		If syscheck = "" And Command = "" Then GoTo L0
		
		Call Check5()
		
		'принудительная проверка условий
		If ktr = 1 And qm <= 0 And Command = "" And ivn = 0 And dfr.Checked = True Then syscheck1 = "Ошибка при вводе значений усилий"
		If ktr = 1 And qx <= 0 And Command = "" And ivn = 0 And efr.Checked = True Then syscheck1 = "Ошибка при вводе значений усилий"
		
		If syscheck1 <> "" Then
			' Inside a selection the error is not shown as a message box. kpod 1 becomes -1
			' (abandon), and kpod 2 becomes 1 with Text5 turned red.
			If kpod <> 2 And kpod <> -2 Then MsgBox(syscheck1 & " - " & ssoob, 16, "Неправильный ввод данных") : kta = 0
			If kpod = 1 Then kpod = -1
			If kpod = 2 Then kpod = 1 : Text5.BackColor = System.Drawing.Color.Red
			GoTo L2
		End If
		
		' Text5 is kept when continuing a second pass (krss = 1), during the final check (bd holds
		' the saved summary) or when krnss <> 0, so the passes accumulate in one summary.
		If krss <> 1 And bd = "" And krnss = 0 Then Text5.Text = ""
		
		'если расчет верхний на опорный момент
		If (krs = 1 Or krs = 2) And Option6.Checked = True And dfr.Checked = True And ktr = 0 And bd = "" Then
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & s13 & "***Выполняем расчет на опорный момент***" & s13
			Text5.Text = Text5.Text & s13 & "***Выполняем расчет на опорный момент***" & s13
			krss = 1
			Option4.Checked = True
		End If
		
		Text3.Text = ""
		Text4.Text = ""
		Text6.Text = ""
		
		ssj1 = ""
		ssj2 = ""
		ssj3 = ""
		
		sra1 = ""
		sra2 = ""
		sra3 = ""
		
		spo1 = ""
		spo2 = ""
		spo3 = ""
		
		If ktr = 1 Then
		Else
			' With usv checked, q1 is added to both loads q and q55 before the moment is used. A
			' kot = 4 run stops here, after the setup.
			If usv.Checked Then q = q + q1 : q55 = q55 + q1
			qrmmaxcrc3 = 0
			sys9 = sys8
			If kot = 4 Then Exit Sub
		End If
		' qb and qh are scaled by 100, the same factor applied to Text1(0) in qh00.
		qb = qb * 100
		qh = qh * 100
		
		If ktr = 1 And Op6(1).Checked = True Then
			q = Val(Text1(27).Text)
			If q = 0 And efr.Checked = True Then
				MsgBox("Не задано значение q!", MsgBoxStyle.Critical, "Исходные данные")
				If kpod = 1 Then kpod = -1
				GoTo L2
			End If
		End If
		
		' qa0 is the relative moment M/(Rb*b*h0^2). For example, qm=500000, qrb=115, qb=20 and
		' qh0=46 give 500000/4866800, about 0.103.
		qa0 = qm / qrb / qb / qh0 ^ 2
		' For a flanged section, qma0_ is the moment the fully compressed flange carries, and
		' qma10_ is the relative moment left for the web after the overhangs (jb_-qb)*jhf take
		' their share.
		If _Toolbar4_Button1.Checked = False Then
			qma0_ = qrb * jb_ * jhf * (qh0 - 0.5 * jhf)
			qma10_ = (qm - qrb * (jb_ - qb) * jhf * (qh0 - 0.5 * jhf)) / qrb / qb / qh0 ^ 2
		End If
		
		If kazk = 0 Then
			qrkn = 0
			qrkv = 0
		End If
		
		' With the moment calculation off, the whole flexural part is skipped and only the closing
		' summary and the later shear/crack steps run.
		If dfr.Checked = False Then GoTo L36
		
		' Pile and wall runs with sarmogolov = "1" or izgib = 0 skip the plain-concrete check and
		' go straight to reinforcement design at L5.
		If (sarmogolov = "1" Or izgib = 0) And (Command = "svaya" And kcom < 3 Or kwall1 = 1) Then GoTo L5
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & s13
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "[Расчет бетонного сечения согласно требований СП63.13330.2012 п.7.1.12]" & s13 & s13
		
L4: 
		' L4 computes the elastic section modulus b*h^2/6 (b=20, h=50 gives 8333.3). Several
		' restart jumps also land here.
		gin11sp20040 = qb * qh * qh / 6
		
		If kot = 1 And Combo1(1).Visible = False And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "MAX Момент, кг*см: " & Str(Int(qm * 1000) / 1000) & s13 & s13
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверка способности бетонного сечения воспринять момент без арматуры (формула 7.8)" & s13
		
		' If qm does not exceed Rbt*W, the concrete alone carries the moment.
		If qm <= qrbt * gin11sp20040 Then
			
			Text5.Text = Text5.Text & "Для восприятия МАХ момента достаточно бетонного сечения : Mmax <= Rbt*W =" & VB6.Format(Int(qrbt * gin11sp20040 * 1000) / 1000, "0.00###") & "кг*см" & s13
			If kot = 1 Then If _Toolbar4_Button1.Checked = False Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления вычисляем без учета свеса полок" & s13
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Для восприятия МАХ момента достаточно бетонного сечения : Mmax <= Rbt*b*h*h/6 =" & VB6.Format(Int(qrbt * gin11sp20040 * 1000) / 1000, "0.00###") & "кг*см " & s13
			
			' A pile or wall under tension (qdsvn < 0) still needs reinforcement, so it continues
			' at L5 even when the concrete check passes.
			If (kwall1 = 1 Or Command = "svaya" And kcom < 3) And qdsvn < 0 Then GoTo L5
			
			' Utilisation colours used throughout: ratio up to 0.9 is green (&HFF00), above 0.9
			' yellow (&HFFFF), failure red (&HFF), all as OLE BGR values.
			If qm / (qrbt * gin11sp20040) <= 0.9 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
			If qm / (qrbt * gin11sp20040) > 0.9 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
			Text8(1).Text = "Mb:" & VB6.Format(qm / (qrbt * gin11sp20040), "0.00")
			ssvaya = "+"
			Text5.Text = Text5.Text & "MAX Момент, кг*см: " & Str(Int(qm * 1000) / 1000) & s13
			
			' Piles and walls with the concrete check passed still get a bar layout: ddkk runs,
			' the search starts at index 1 with the given spacing shp, and L20 uses qasvn from
			' elsewhere.
			If Command = "svaya" And (kcom < 3 Or kcom = 4 Or kcom = 6) Or kwall1 = 1 Then
				ddkk()
				ir = 1
				ss1 = shp.Text
				GoTo L20
			End If
			If Command = "svaya" Or kwall1 <> 0 Then ksvpl1 = -333
			
			GoTo L36
		Else
			
			Text5.Text = Text5.Text & "Для восприятия МАХ момента недостаточно бетонного сечения : Mmax > Rbt*W =" & VB6.Format(Int(qrbt * gin11sp20040 * 1000) / 1000, "0.00###") & "кг*см" & s13
			If _Toolbar4_Button1.Checked = False Then Form3.R1.Text = Form3.R1.Text & "Момент сопротивления вычисляем без учета свеса полок" & s13
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Для восприятия МАХ момента недостаточно бетонного сечения : Mmax > Rbt*b*h*h/6 =" & VB6.Format(Int(qrbt * gin11sp20040 * 1000) / 1000, "0.00###") & "кг*см " & s13
			Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
			Text8(1).Text = "Mb:" & VB6.Format(qm / (qrbt * gin11sp20040), "0.00")
		End If
		
L5: 
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & s13
		
		' The clause text for the report switches to the tension-member clauses when a pile or
		' wall carries tension (qdsvn < 0).
		sxz1 = "п.8.1.4...8.1.9, 8.1.12, 8.1.13"
		If (Command = "svaya" And kcom <= 2 Or kwall1 = 1) And qdsvn < 0 Then sxz1 = "п.8.1.18, 8.1.19"
		
		' The empty Then branch suppresses the reinforced-section heading for the pile and wall
		' cases that are designed differently below.
		If kwall1 = 1 Or (iarm_sva = 0 And izgib = 0 And kcom <= 2 Or iarm_sva <> 0) And Command = "svaya" Then
		ElseIf kot = 1 Then
			Form3.R1.Text = Form3.R1.Text & "[Расчет железобетонного сечения согласно требований СП63.13330.2012 " & sxz1 & "] " & s13 & s13
		End If
		
		' errtg checked means checking given bars. Otherwise bars are selected, and ergr checked
		' is the mode that computes a required area.
		If errtg.Checked = True Then
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверка продольного армирования" & s13
		Else
			
			If (kwall1 = 1 Or Command = "svaya" And kcom <= 2) And ks77 = 1 Then
			Else
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Подбор продольного армирования" & s13
			End If
		End If
		
		' Pile or wall tension skips ivvv, and pile or wall compression goes directly to L11.
		' Other cases call ivvv before gran.
		If (kwall1 = 1 Or Command = "svaya" And kcom <= 2) And qdsvn < 0 Then
		ElseIf kwall1 = 1 Or (iarm_sva = 0 And izgib = 0 And kcom <= 2 Or iarm_sva <> 0) And Command = "svaya" And qdsvn > 0 Then
			GoTo L11
		Else
			Call ivvv()
		End If
		
		' qar and qsr, compared below against qa0 and X/h0, are used only after gran has run.
		Call gran()
		
		If (kwall1 = 1 Or Command = "svaya" And kcom <= 2) And qdsvn < 0 Then GoTo L11
		
		' In selection mode, with hkdjs checked or ktra = 1, a relative moment at or above qar
		' goes to the over-reinforced branch L7 instead of adding compressed bars.
		If qa0 >= qar And ergr.Checked = True And (hkdjs.Checked = True Or ktra = 1) Then GoTo L7
		
		'малоармированные
		ikkv = 0
		Call kkvvz()
		If ikkv = 1 Then GoTo L11
		
		If 1 - 2 * qa0 < 0 And kvz = 0 And ergr.Checked = True Then GoTo L10
		GoTo L11
		
L7: 
		'переармированные
		Call nemetal1()
' L8 ends a failed run: it leaves the second pass (krss), makes the paired obmen calls, turns
' Text5 red and sets ssvaya to "!".
L8: 
		
		If krss = 1 Then
			krss = 0
			sarz = ""
			Option6.Checked = True
		End If
		If (krs > 2) And ktr = 0 Then obmen()
		If (Option4.Checked = True Or Option6.Checked = True) And (krs = 2 Or krs = 1) And ktr = 0 Then obmen()
		Text5.BackColor = System.Drawing.Color.Red
		ssvaya = "!"
		Exit Sub
		
L10: 
		If krss = 1 Then
			krss = 0
			Option6.Checked = True
		End If
		If (krs > 2) And ktr = 0 Then obmen()
		If (Option4.Checked = True Or Option6.Checked = True) And (krs = 2 Or krs = 1) And ktr = 0 Then obmen()
		' The message box is suppressed for early pile runs, during selection (kpod = 1) and in
		' ivn mode, so batch runs are not interrupted.
		If (Command = "svaya" And kcom <= 2) Then
		ElseIf kpod <> 1 And ivn <> 1 Then
			MsgBox("Значение 1-2*Аm < 0 !", 16, "Неудовлетворительный результат  " & ssoob)
			kta = 0
		End If
		If kpod = 1 Then Text5.BackColor = System.Drawing.Color.Red
		Exit Sub
		
		
L11: 
		asa = 1
		qh19 = Val(Text1(19).Text)
		Call Command3_Click(Command3, New System.EventArgs())
		ir = 1
		' ie and ir1 restrict which index may be accepted in the bar loop. Zero allows any index,
		' and a nonzero value allows only that qa after a failed strength check.
		ie = 0
		ir1 = 0
		
' L12 re-enters bar selection, for the compressed layer or for a larger index. kch1 = -1 means no
' given index is being checked, which silences the per-index warnings at 647, 661, 687 and 708.
L12: 
		kch1 = -1
		' The spacing text comes from shp1 for the compressed layer (kvz = 3) and from shp for the
		' tensile layer. An empty or zero value means the count is derived from the area.
		If kvz = 3 Then ss1 = shp1.Text Else ss1 = shp.Text
		'если сжатая арматура
		If kvz = 3 And arz.Checked = True And ergr.Checked = True Then ss1 = Str(qrshn1)
		
		
		sys9 = sys8
		If kvz = 0 And ergr.Checked = True Then
			
			If (kwall1 = 1 Or Command = "svaya" And kcom <= 2) And qdsvn < 0 Then
			Else
				If (kwall1 = 1 Or (iarm_sva = 0 And izgib = 0 And kcom <= 2 Or iarm_sva <> 0) And Command = "svaya") And ks77 = 0 Then
					ikonvnec = 1
					Call vnec()
					ikonvnec = 0
					If qasvn > 0 Then qasvn12 = qasvn Else qasvn12 = 0.0001
					If iarm_sva <> 0 Then If Val(ssvaya15_s) > qasvn12 Then qasvn12 = Val(ssvaya15_s)
				Else
					If kwall1 = 1 Or (iarm_sva = 0 And izgib = 0 And kcom <= 2 Or iarm_sva <> 0) And Command = "svaya" Then GoTo L13
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем As,треб:" & s13
					' Required tensile area As = Rb*b*h0*(1-sqrt(1-2*am))/Rs. With am 0.103,
					' sqrt(0.794) is about 0.891, so 105800*0.109/3650 is about 3.16. ivzt = 2
					' adds the flange overhang force Rb*(bf-b)*hf.
					If ivzt <> 2 Then qasvn12 = qrb * qb * qh0 * (1 - Math.Sqrt(1 - 2 * qa0)) / qra
					If ivzt = 2 Then qasvn12 = (qrb * qb * qh0 * (1 - Math.Sqrt(1 - 2 * qa0)) + qrb * (jb_ - qb) * jhf) / qra
					
					' Rounds up at the third decimal and always bumps the value: 3.1479 becomes
					' Int(3148.9)/1000 = 3.148, and an exact 3.148 becomes 3.149.
					qasvn12 = Int(qasvn12 * 1000 + 1) / 1000
					
					If kot = 1 And ivzt <> 2 Then Form3.R1.Text = Form3.R1.Text & "Аs,треб = Rb*b*h0*(1-корень(1-2*Aм))/Rs = " & VB6.Format(qasvn12, "0.0####") & "см2" & s13
					
					If kot = 1 And ivzt = 2 Then Form3.R1.Text = Form3.R1.Text & "Аs,треб = (Rb*b*h0*(1-корень(1-2*Aм))+Rb*(bf-b)*hf)/Rs = " & VB6.Format(qasvn12, "0.0####") & "см2" & s13
				End If
L13: 
				' Beams leave here for L14. Only pile and wall runs continue into the
				' tension-member branches below.
				If Not (kwall1 = 1 Or Command = "svaya" And kcom <= 2) Then GoTo L14
			End If
			
			If qdsvn < 0 Then
				If qm <= 1 Then
					If ks77 = 1 Then
						' notn is the share of bars on one face: face count / total count, with
						' corners counted once. For krst=4 and s1_1=3 the total is 8+6-4=10, so
						' notn=0.4.
						notn = Val(krst.Text) / (Val(krst.Text) * 2 + Val(s1_1) * 2 - 4)
					Else
						notn = 1
					End If
					qasvn12 = (Math.Abs(qdsvn) * notn) / Val(Combo2.Text)
					
					' With no per-face ratio given (notn = 1), the force is split equally between
					' two faces.
					If notn = 1 Then qasvn12 = qasvn12 / 2
					
					If iarm_sva <> 0 Then
						If Val(ssvaya15_s) > qasvn12 Then qasvn12 = Val(ssvaya15_s)
					End If
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Подбираем арматуру как для центрально растянутого элемента:" & vbCrLf
					
					If kot = 1 And notn <> 1 Then Form3.R1.Text = Form3.R1.Text & "Общее кол-во стержней в элементе Кст = " & VB6.Format(Val(krst.Text) * 2 + Val(s1_1) * 2 - 4, "0") & "шт." & vbCrLf
					If kot = 1 And notn <> 1 Then Form3.R1.Text = Form3.R1.Text & "Кол-во стержней по грани Кгр = " & VB6.Format(Val(krst.Text), "0") & "шт." & vbCrLf
					If kot = 1 And notn <> 1 Then Form3.R1.Text = Form3.R1.Text & "Ks = Кгр/Кст = " & VB6.Format(notn, "0.00####") & vbCrLf
					If kot = 1 And notn <> 1 Then Form3.R1.Text = Form3.R1.Text & "Для грани Аs,треб = N*Кs/Rs = " & VB6.Format(qasvn12, "0.0####") & "см2" & vbCrLf
					If kot = 1 And notn = 1 Then Form3.R1.Text = Form3.R1.Text & "Для грани Аs,треб = N/Rs/2 = " & VB6.Format(qasvn12, "0.0####") & "см2" & vbCrLf
					' After the report lines, notn = 1 is stored as 0.5, the share per face
					' actually used above.
					If notn = 1 Then notn = 0.5
					
				Else
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Подбираем арматуру как для внецентренно растянутого элемента:" & vbCrLf
					' Eccentric tension: e0 = M/|N| and e' = h/2 - a + e0. For h=50, a=4 and e0=10
					' this gives e' = 31 cm, and As = N*e'/(Rs*(h0-a)) with Rs taken from Combo2.
					qpery = qm / Math.Abs(qdsvn)
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Экцентриситет e0 = M/N = " & VB6.Format(qpery, "0.00#") & "cм" & vbCrLf
					qx11 = Val(Text1(0).Text) * 100 / 2 - Val(Text1(20).Text) + qpery
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение e' = h/2-a1+e0 = " & VB6.Format(qx11, "0.00#") & "cм" & vbCrLf
					
					qasvn12 = (Math.Abs(qdsvn) * qx11) / Val(Combo2.Text) / (qh0 - Val(Text1(20).Text))
					If iarm_sva <> 0 Then
						If Val(ssvaya15_s) > qasvn12 Then qasvn12 = Val(ssvaya15_s)
					End If
					
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "При симметричном армировании вычисляем значение As,треб из формулы 8.23: " & vbCrLf
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "As,треб = N*e'/Rs/(h0-a) = " & VB6.Format(qasvn12, "0.00#") & "см2" & vbCrLf
					
					
					' When e' exceeds h0-a, the far face is in compression. am is recomputed with
					' e = -h/2 + a + e0 and the Rsc*As term, and exceeding qar ends the run at L8
					' with qsvon = am/qar.
					If qx11 > qh0 - Val(Text1(20).Text) Then
						qx00 = -Val(Text1(0).Text) * 100 / 2 + Val(Text1(20).Text) + qpery
						If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение e = -h/2+a1+e0 = " & VB6.Format(qx00, "0.00#") & "cм" & vbCrLf
						
						qm0 = (Math.Abs(qdsvn) * qx00 - Val(Combo3.Text) * qasvn12 * (qh0 - Val(Text1(20).Text))) / qrb / qb / qh0 / qh0
						
						If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Вычисляем значение Ам :" & vbCrLf
						If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Am = (N*e-Rsc*As,треб*(h0-a))/Rb/Bог/h0/h0 = " & VB6.Format(qm0, "0.00#") & vbCrLf
						
						If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "При e'>h0-a выполняем проверку условия Am <= Ar:" & vbCrLf
						
						
						If qm0 > qar Then
							If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - требуется увеличение класса бетона или размеров сечения" & vbCrLf
							qsvon = qm0 / qar
							GoTo L8
						Else
							If qm0 <= qar And kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
							
						End If
						
					End If
					
				End If
			End If
L14: 
			' ssvaya holds the required area as text for the pile and wall callers.
			ssvaya = Str(qasvn12)
			
		End If
		
		
		sys9 = sys8
		
		' Compressed bars are needed (kvz 1 or 4) for a rectangular section. Their area is As' =
		' (M - ar*Rb*b*h0^2)/(Rsc*(h0-a')), with Rsc taken from Combo3 and a' from Text1(25).
		If Not ((kvz = 1 Or kvz = 4) And ergr.Checked = True And ivzt <> 2) Then GoTo L17
L15: 
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем As':" & s13
		qasvn11 = (qm - qar * qrb * qb * qh0 ^ 2) / (Val(Combo3.Text) * (qh0 - Val(Text1(25).Text)))
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Аs',треб = (М-Ar*Rb*b*h0*h0)/(Rs*(h0-a'))=" & VB6.Format(qasvn11, "0.0####") & "см2" & s13
		' For the flanged route, qb is first restored from Text1(1), because L17 may have widened
		' it to jb_, and then L18 checks the flange.
		If ivzt = 2 Then
			qb = Val(Text1(1).Text) * 100
			GoTo L18
		End If
L16: 
		' As = xr*Rb*b*h0/Rs + As'. The tensile bars balance the compression zone at its boundary
		' height plus the compressed bars.
		qasvn12 = qsr * qrb * qb * qh0 / qra + qasvn11
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем As,треб :" & s13
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Аs,треб = Er*Rb*b*h0/Rs+As',треб=" & VB6.Format(qasvn12, "0.0####") & "см2" & s13
		
		
		If kot = 1 And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Подбираем растянутую арматуру:" & s13
		
		GoTo L19
		
		
		
L17: 
		If Not ((kvz = 1 Or kvz = 4) And ergr.Checked = True And ivzt = 2) Then GoTo L19
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие hf <= Er*h0 = " & VB6.Format(qsr * qh0, "0.0####") & "см" & s13
		' If the flange depth exceeds xr*h0, the section is treated as a rectangle of width bf: qb
		' becomes jb_ and the rectangular formula at L15 runs.
		If jhf <= qsr * qh0 Then
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & s13
		Else
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие не выполняется, площадь сжатой арматуры вычисляем как для прямоугольного сечения шириной b=bf" & s13
			qb = jb_
			GoTo L15
		End If
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем As':" & s13
		qasvn11 = (qm - qar * qrb * qb * qh0 ^ 2 - qrb * (jb_ - qb) * jhf * (qh0 - 0.5 * jhf)) / (Val(Combo3.Text) * (qh0 - Val(Text1(25).Text)))
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Аs',треб = (М-Ar*Rb*b*h0*h0-Rb*(bf-b)*hf*(h0-0.5*hf))/(Rs*(h0-a'))=" & VB6.Format(qasvn11, "0.0####") & "см2" & s13
		
L18: 
		' Capacity of the full flange plus the compressed bars. If it covers M, the compression
		' zone lies in the flange and L16 designs a rectangle of width bf.
		qma0_ = qrb * jb_ * jhf * (qh0 - 0.5 * jhf) + qasvn11 * Val(Combo3.Text) * (qh0 - Val(Text1(25).Text))
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Rb*bf*hf*(h0-0.5*hf)+Аs',треб*Rsc*(h0-a') = " & VB6.Format(qma0_, "0.0####") & "кг*см" & s13
		
		If qma0_ >= qm Then
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Rb*bf*hf*(h0-0.5*hf)+Аs',треб*Rsc*(h0-a') >= M - выполняем расчет как для прямоугольного сечения шириной bf = " & VB6.Format(jb_, "0.0####") & "см" & s13
			qb = jb_
			GoTo L16
		End If
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем значение Ам:" & s13
		qma10_ = (qm - qrb * (jb_ - qb) * jhf * (qh0 - 0.5 * jhf) - qasvn11 * Val(Combo3.Text) * (qh0 - Val(Text1(25).Text))) / qrb / qb / qh0 ^ 2
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ам = (М-Rb*(bf-b)*hf*(h0-0.5*hf)-Аs',треб*Rsc*(h0-a'))/Rb/b/h0/h0 = " & VB6.Format(qma10_, "0.0####") & s13
		
		' A negative web moment is clamped to zero. A value above qar goes to the over-reinforced
		' end, and a negative radicand goes to L10.
		If qma10_ <= 0 Then qma10_ = 0 : If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "При Ам <= 0 принимаем Aм = 0" & s13
		
		If qma10_ > qar Then
			GoTo L7
		End If
		
		
		If 1 - 2 * qma10_ < 0 Then GoTo L10
		
		qasvn12 = (qrb * qb * qh0 * (1 - Math.Sqrt(1 - 2 * qma10_)) + qrb * (jb_ - qb) * jhf) / qra + qasvn11
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем As,треб :" & s13
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Аs,треб = Er*Rb*b*h0/Rs+As',треб=" & VB6.Format(qasvn12, "0.0####") & "см2" & s13
		If kot = 1 And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Подбираем растянутую арматуру:" & s13
		
L19: 
		
		If kvz = 3 And ergr.Checked = True Then
			qasvn12 = (qm - qar * qrb * qb * qh0 ^ 2) / (Val(Combo3.Text) * (qh0 - Val(Text1(25).Text)))
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Подбираем сжатую арматуру:" & s13
		End If
		
		
		' In check mode the area comes from the given index and count: kchs/kchr + 1 is the loop
		' index of the chosen option, and kch1 marks it so that its spacing warnings are printed.
		If kvz = 3 And ergr.Checked = False Then qasvn12 = qd(kchs + 1) * Val(ksst.Text) : kch1 = kchs + 1 : If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения Аs' = " & VB6.Format(qasvn12, "0.0####") & "см2" & s13
		If kvz <> 3 And ergr.Checked = False Then qasvn12 = qd(kchr + 1) * Val(krst.Text) : kch1 = kchr + 1 : If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Площадь сечения Аs = " & VB6.Format(qasvn12, "0.0####") & "см2" & s13
		
L20: 
		
		' Piles and walls that repeat for cracking (kpapvn > 0) or whose concrete check passed
		' (-333) use the area qasvn from the other routines.
		If ((kwall1 <> 0 Or Command = "svaya") And (kpapvn > 0 Or ksvpl1 = -333)) Then qasvn12 = qasvn
		
		Text3.Text = ""
		Text4.Text = ""
		Text6.Text = ""
		
		' A steel grade whose name contains that text starts the bar search at index 5. Piles and
		' walls start at 6, or at ksvog+1 when ksvog is set.
		If InStr(1, Combo3.Text, "A-III10-40)") > 1 Then ir = 5
		If kwall1 = 1 Or Command = "svaya" And kcom < 3 And iarm_sva = 0 Then ir = 6
		If (kwall1 = 1 Or Command = "svaya" And kcom < 3) And ksvog <> -1 Then ir = ksvog + 1
		
		
		
		' ljk1 runs once for each index below the start index (none when ir = 1), presumably to
		' fill those rows.
		For qa = 2 To ir
			ljk1()
		Next qa
		
		
		dehuehf = -1
		
		For qa = ir To 16
			' In selection mode indices 4 and 2 never reach the body: ljk or vnvn handles them and
			' the body continues with the next index. Changing qa here changes where Next resumes.
			If ergr.Checked = True And qa = 4 Then ljk() : qa = 5
			If ergr.Checked = True And qa = 2 Then vnvn() : qa = 3
			qe(qa) = 0
			' qb0 is the width available to the tensile layer and qb1 the width for the compressed
			' layer. Both equal b for a rectangle, and dvut supplies jb and jb_ for a flanged
			' section.
			qb0 = qb
			qb1 = qb
			
			If _Toolbar4_Button1.Checked = False Then
				Call dvut()
				qb0 = jb
				qb1 = jb_
			End If
			'подбор арматуры
			If Val(ss1) = 0 And kolfix = 0 Then
				
				If ergr.Checked = True Then
					' Count from area: Fix((As*(kpaptr+kpapvn)/10 + As*ktre)/qd(qa)) + 1, so each
					' unit of kpaptr+kpapvn adds 10% of As. For As=3.148, ktre=1, no extras and
					' qd=0.785, 3.148/0.785=4.01 gives 5 bars. An exact multiple also gets +1.
					qn = Fix((qasvn12 * (kpaptr + kpapvn) / 10 + qasvn12 * Val(ktre.Text)) / qd(qa)) + 1
					If dehuehf > 0 And Command <> "svaya" And kwall1 = 0 Or dehuehf > 0 And (Command = "svaya" Or kwall1 <> 0) And isttt = 0 Then qn = dehuehf / qd(qa) + 1
				End If
				
				If ergr.Checked = False Then qn = Fix(qasvn12 / qd(qa)) + 1
L21: 
				
				If qn > 1 Then
					' Spacing in mm = Int(10*(width-2a)/(n-1)): width 20, cover 4 and 5 bars give
					' 30. The a' of Text1(25) is used for the compressed layer.
					If kvz <> 3 Then qshag = Int(10 * (qb0 - 2 * Val(Text1(20).Text)) / (qn - 1))
					If kvz = 3 Then qshag = Int(10 * (qb1 - 2 * Val(Text1(25).Text)) / (qn - 1))
					' Maximum spacing, unless jdhue is checked: 200 when Text1(0) <= 0.15,
					' otherwise 400 (ktra = 0) or 300 (ktra = 1), and in both cases no more than
					' 1500*Text1(0). Each violation adds a bar and recomputes at L21.
					If Val(Text1(0).Text) <= 0.15 And qshag > 200 And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					ElseIf Val(Text1(0).Text) > 0.15 And ktra = 0 And (qshag > 400 Or qshag > Val(Text1(0).Text) * 1000 * 1.5) And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					ElseIf Val(Text1(0).Text) > 0.15 And ktra = 1 And (qshag > 300 Or qshag > Val(Text1(0).Text) * 1000 * 1.5) And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					End If
				Else
					
					'расчет шага если колво стержней равно 1
					If kvz <> 3 Then qshag = qb0 * 10
					If kvz = 3 Then qshag = qb1 * 10
					'проверка на max шаг в приопорной зоне
					If Val(Text1(0).Text) <= 0.15 And qshag > 200 And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					ElseIf Val(Text1(0).Text) > 0.15 And ktra = 0 And (qshag > 400 Or qshag > Val(Text1(0).Text) * 1000 * 1.5) And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					ElseIf Val(Text1(0).Text) > 0.15 And ktra = 1 And (qshag > 300 Or qshag > Val(Text1(0).Text) * 1000 * 1.5) And jdhue.Checked = False Then
						qn = qn + 1
						GoTo L21
					ElseIf Val(Text1(1).Text) > 0.15 And kdm.Checked = False Then
						qn = qn + 1
						GoTo L21
					End If
				End If
			Else
				If kolfix <> 0 Then
				Else
					' Given spacing: think is in cm and the count is the number of spaces plus
					' one. The +0.01 absorbs rounding just below an integer: width 20, cover 4 and
					' spacing 60 give 12/6+1 = 3.
					think = Val(ss1) / 10
					If kvz <> 3 Then
						qn = Fix((qb0 - 2 * Val(Text1(20).Text)) / think + 1 + 0.01)
						If think = qb0 Then qn = 1
					End If
					If kvz = 3 Then
						qn = Fix((qb1 - 2 * Val(Text1(25).Text)) / think + 1 + 0.01)
						If think = qb1 Then qn = 1
					End If
					If Command = "svaya" Or kwall1 <> 0 Then ed = qn
					
					' The index is rejected (qn = 0) when its area falls short. In selection mode
					' the target includes the ktre and crack margins, after an acceptance it is
					' dehuehf, and in check mode it is the plain required area.
					If qn * qd(qa) < qasvn12 * Val(ktre.Text) + qasvn12 * (kpaptr + kpapvn) / 10 And ergr.Checked = True And dehuehf = -1 Then
						qn = 0
					ElseIf qn * qd(qa) < dehuehf And ergr.Checked = True And dehuehf > 0 Then
						qn = 0
					ElseIf qn * qd(qa) < qasvn12 And ergr.Checked = False Then
						qn = 0
					End If
					qshag = Fix(think * 10)
				End If
				' A forced count and spacing from L27 override whatever was computed, so the
				' compressed layer keeps its layout while only the diameter changes.
				If kolfix <> 0 Then
					qn = kolfix
					qshag = shagfix
				End If
			End If
			sys9 = sys8
			
			s1_proc = ""
			
			' The support pass of a two-sided run skips the spacing and clear-distance checks when
			' Text1(17) is hidden.
			If (krs = 1 Or krs = 2) And Option6.Checked = True And Text1(17).Visible = False Then
			Else
				' proc2, proc1, proc3 and proc4 take the index, spacing and count through k1_1,
				' ishag_1, ikolst_1 and s1_proc1. They may adjust them and return a failure
				' marker, so each call is framed by copies out and back.
				k1_1 = qa
				ishag_1 = qshag
				ikolst_1 = qn
				s1_proc1 = s1_proc
				Call proc2()
				qshag = ishag_1
				qn = ikolst_1
				s1_proc = s1_proc1
				
				If s1_proc = "< d" And kot = 1 And errtg.Checked = True And kch1 = qa Then Form3.R1.Text = Form3.R1.Text & "Шаг стержней меньше d" & s13
				sys9 = sys8
				' With eee checked, only the first check (proc2) runs and the rest are skipped.
				If eee.Checked = True Then GoTo L24
				
				k1_1 = qa
				ishag_1 = qshag
				ikolst_1 = qn
				
				s1_proc1 = s1_proc
				Call proc1()
				qshag = ishag_1
				qn = ikolst_1
				s1_proc = s1_proc1
				
				If s1_proc = "< 2d" And kot = 1 And errtg.Checked = True And kch1 = qa Then Form3.R1.Text = Form3.R1.Text & "Шаг стержней меньше 2d" & s13
				
				akp2 = 0
				
				
				If eee.Checked = True Then GoTo L24
				
				' One clear-distance check runs, depending on the layer (kvz), krpsh and whether
				' this is a support pass: proc3 with 25 mm or proc4 with 30 mm. The limit becomes
				' 50 for column, pile, wall and ton runs, and akp2 = 1 stops proc4 from running as
				' well.
				If kvz <> 3 And krpsh = 0 Or kvz = 3 And (krs = 4 Or krs = 3 Or (krs = 2 Or krs = 1) And Option4.Checked = True) And krpsh = 0 Or krpsh = 1 And kvz = 3 Then
					If ktr = 0 And kvz <> 3 And (krs = 4 Or krs = 3 Or (krs = 2 Or krs = 1) And Option4.Checked = True) Then
						GoTo L22
					End If
					akp2 = 1
					imd = 25
					If (ivn = 1 And Command4.Text = "Колонна" Or Command = "svaya" And kcom <= 2 Or Command = "wall" And kwall <= 2 Or Command = "ton" And kton <= 2) Then imd = 50
					k1_1 = qa
					ishag_1 = qshag
					ikolst_1 = qn
					
					s1_proc1 = s1_proc
					Call proc3()
					qshag = ishag_1
					qn = ikolst_1
					s1_proc = s1_proc1
					
				End If
				If (qh > 30 Or qb > 30) And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L4
				If s1_proc = "< 25+d" And kot = 1 And errtg.Checked = True And kch1 = qa Then Form3.R1.Text = Form3.R1.Text & "Расстояние в свету между стержнями меньше " & Str(imd) & "мм" & s13
				
				
				If (qh > 30 Or qb > 30) And (dsysss <> Val(sys999) And dsysss + 1 <> Val(sys999) And dsysss - 1 <> Val(sys999)) And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
				
				If (qh > 30 Or qb > 30) And (dsyss <> Val(sys999) And dsysss + 1 <> Val(sys99) And dsysss - 1 <> Val(sys999)) And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
				If eee.Checked = True Then GoTo L24
				If Not ((kvz = 3 And krpsh = 0 Or krpsh = 1 And kvz <> 3) And akp2 = 0) Then GoTo L23
L22: 
				imd = 30
				If (ivn = 1 And Command4.Text = "Колонна" Or Command = "svaya" And kcom <= 2 Or Command = "wall" And kwall <= 2 Or Command = "ton" And kton <= 2) Then imd = 50
				k1_1 = qa
				ishag_1 = qshag
				ikolst_1 = qn
				s1_proc1 = s1_proc
				Call proc4()
				qshag = ishag_1
				qn = ikolst_1
				s1_proc = s1_proc1
				
L23: 
				If s1_proc = "< 30+d" And kot = 1 And errtg.Checked = True And kch1 = qa Then Form3.R1.Text = Form3.R1.Text & "Расстояние в свету между стержнями меньше " & Str(imd) & "мм" & s13
				If dsys5 <> 5 And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L4
			End If
			
L24: 
			' Any marker other than the four spacing failures is dropped before the percentage
			' check sets its own.
			If s1_proc <> "< 2d" And s1_proc <> "< d" And s1_proc <> "< 25+d" And s1_proc <> "< 30+d" Then s1_proc = ""
			
			If qshag = 0 And qn = 0 Then
			Else
				think = 0
				
				' When the label shows the deflection column for ktr = 0, the percentage column is
				' not written for this row.
				If ktr = 0 And Label11.Text = " Fmax,мм" Then GoTo L25
				
				Label11.Text = " % армир"
				ToolTip1.SetToolTip(Label11, "Процент армирования не менее 0.1% !")
				
				' Reinforcement percentage = n*qd/(b*h)*100. Five bars of 0.785 in a 20 by 50
				' section give 0.393. Falling below the minimum in pra sets the "%" marker.
				Text6.Text = Text6.Text & VB6.Format(qn * qd(qa) / qb / qh * 100, " 0.000") & s13
				
				syscheck1 = pra.Text
				If Val(syscheck1) <> 0 And qn <> 0 And qn * qd(qa) / qb / qh * 100 < Val(syscheck1) Then
					s1_proc = "%"
					If kot = 1 And errtg.Checked = True Then Form3.R1.Text = Form3.R1.Text & "Не проходит по проценту армирования - " & VB6.Format(Val(syscheck1), "0.0##") & "%" & s13
				Else
					s1_proc = ""
				End If
			End If
			
L25: 
			
			If dsys55 <> 5 And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
			
			
			Text3.Text = Text3.Text & Str(qn) & s13
			
			' For piles and walls the count at index ksvpl+1 is reported through ksvpl1, made
			' negative on a percentage failure. With the -333 marker and no bars, kcom 4 or 6
			' reports -ed instead.
			If (kwall1 <> 0 Or Command = "svaya") And ksvpl = qa - 1 Then
				If ksvpl1 = -333 And qn = 0 Then
					If kcom = 4 Or kcom = 6 Then
						ksvpl1 = -ed
					End If
				Else
					
					ksvpl1 = qn
					If s1_proc = "%" Then ksvpl1 = -1 * ksvpl1
					
					
				End If
			End If
			
			' The spacing column shows the spacing, or the failure marker when a check failed.
			If s1_proc = "" Then Text4.Text = Text4.Text & Str(qshag) & s13
			If s1_proc <> "" And s1_proc <> "< 2d" And s1_proc <> "< d" And s1_proc <> "< 25+d" And s1_proc <> "< 30+d" Then Text4.Text = Text4.Text & "%" & s13
			If s1_proc = "< 2d" Then Text4.Text = Text4.Text & "< 2d" & s13
			If s1_proc = "< d" Then Text4.Text = Text4.Text & "< d" & s13
			If s1_proc = "< 25+d" Then Text4.Text = Text4.Text & "< 25+d" & s13
			If s1_proc = "< 30+d" Then Text4.Text = Text4.Text & "< 30+d" & s13
			
			
			If qshag = 0 And qn = 0 Then Text6.Text = Text6.Text & s13
			
			sys9 = sys8
			
			
			
			' The first passing index is accepted only while nothing is chosen yet (kchr/kchs =
			' -1) and the index matches ie or ir1 when these are set. Later rows are still printed
			' as alternatives.
			If (Frame2.Text = "Армирование (нижняя)" And kchr = -1 And ergr.Checked = True And (ie = 0 Or ie = qa)) Or (Frame2.Text = "Армирование (верхняя)" And kchs = -1 And ergr.Checked = True And (ir1 = 0 Or ir1 = qa)) Then
				If s1_proc = "" And qshag <> 0 And qn <> 0 Then
					
					qfaf = qn * qd(qa)
					
					If qasvn12 <> 0 Then dehuehf = qfaf
					
					If kvz <> 3 Then
						' The diameter is sqrt(4*qd/3.1415): qd 0.785 gives about 1.0, shown as 10
						' in the report after *10.
						qrdn = Math.Sqrt(Math.Abs(qd(qa) * 4 / 3.1415))
						qrshn1 = qshag
						qrkn = qn
						If kot = 1 And ks77 <> 1 And kcom <> 4 And kcom <> 6 Then Form3.R1.Text = Form3.R1.Text & "Принимаем арматуру d=" & VB6.Format(qrdn * 10, "0") & "мм" & s13
						If kot = 1 And ks77 <> 1 And kcom <> 4 And kcom <> 6 Then Form3.R1.Text = Form3.R1.Text & "Количество стержней " & VB6.Format(qn, "0") & "шт." & s13
						If kot = 1 And ks77 <> 1 And kcom <> 4 And kcom <> 6 Then Form3.R1.Text = Form3.R1.Text & "Фактическая площадь As=" & VB6.Format(qfaf, "0.00###") & "см2" & s13
						ssvayaf = Str(qfaf)
						
						isv_d = CShort(qrdn * 10)
						isv_k = qn
					End If
					If kvz = 3 Then
						qrdv = Math.Sqrt(Math.Abs(qd(qa) * 4 / 3.1415))
						qrshv1 = qshag
						qrkv = qn
						qrshv11 = qshag
						If kot = 1 And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Принимаем арматуру d=" & VB6.Format(qrdv * 10, "0") & "мм" & s13
						If kot = 1 And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Количество стержней " & VB6.Format(qn, "0") & "шт." & s13
						If kot = 1 And Command = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Фактическая площадь As'=" & VB6.Format(qfaf, "0.00###") & "см2" & s13
					End If
					kop3 = 1
					
					' The chosen option index is qa-1, so kchr = 15 is the last one (qa = 16).
					' kop3 stays at 1 only while Option3 is being checked.
					If Frame2.Text = "Армирование (нижняя)" Then kchr = qa - 1 : Option3(qa - 1).Checked = True
					If Frame2.Text = "Армирование (верхняя)" Then kchs = qa - 1 : Option3(qa - 1).Checked = True
					kop3 = 0
				End If
				If qn = 0 And (kwall1 <> 0 Or Command = "svaya" And (kcom = 1 Or kcom = 2 Or kcom = 5 Or kcom = 3)) And qa = 16 AndAlso kvz <> 3 Then
					If kot = 1 And ks77 <> 1 And kpaptr = 0 Then Form3.R1.Text = Form3.R1.Text & "Не удалось подобрать арматуру !" & s13
					If kot = 1 And ks77 <> 1 And kpaptr <> 0 Then Form3.R1.Text = Form3.R1.Text & "Не удалось подобрать арматуру ! (расчет на трещину)" & s13
				End If
				
				If qn = 0 And (kwall1 <> 0 Or Command = "svaya") And ksvpl1 = -333 And qa = 16 AndAlso kvz <> 3 AndAlso (kot = 1 And kpaptr = 0) Then Form3.R1.Text = Form3.R1.Text & "Не удалось подобрать арматуру !" & s13
				
			End If
			
			' In check mode the given index supplies the actual area and diameter. A percentage
			' failure is carried as a negative qfaf, which the summary at 1310 reports.
			If (Frame2.Text = "Армирование (нижняя)" And kchr = qa - 1 And errtg.Checked = True) Or  _
					(Frame2.Text = "Армирование (верхняя)" And kchs = qa - 1 And errtg.Checked = True) Then
				
				qfaf = qn * qd(qa)
				If qasvn12 <> 0 Then dehuehf = qfaf
				
				If kvz <> 3 Then
					qrdn = Math.Sqrt(Math.Abs(qd(qa) * 4 / 3.1415))
					qrshn1 = qshag
					qrkn = qn
				End If
				If kvz = 3 Then
					qrdv = Math.Sqrt(Math.Abs(qd(qa) * 4 / 3.1415))
					qrshv1 = qshag
					qrkv = qn
					qrshv11 = qshag
				End If
				If s1_proc = "%" Then qfaf = -qfaf
			End If
			
			
			asa = asa + 0.5
			
			If (dsys4 <> 4 Or dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2) And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L4
			
		Next qa
		' In selection mode, piles and walls skip the strength verification and go straight to the
		' crack and closing steps at L37.
		If Command = "svaya" Or kwall1 <> 0 Then If errtg.Checked = False Then GoTo L37
		
		kolfix = 0
		shagfix = 0
		
		
		If (dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5) And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
		
		' A compressed-layer pass follows when compressed bars were required (kvz = 1), when hkdj
		' asks for them in check mode, or during the final check. The tensile values are parked in
		' qvq/qft first.
		If kvz = 1 Or hkdj.Checked = True And errtg.Checked = True And kvz = 0 Or hkdj.Checked = False And errtg.Checked = True And kvz = 0 And bd <> "" Then
			qvq = qasvn12
			qft = qfaf
			qfaf = 0
			Call Command5_Click(Command5, New System.EventArgs())
			kvz = 3
			GoTo L12
		End If
		
		' After the compressed pass, its values move to qasvn11/qfavf and the tensile ones return
		' from qvq/qft.
		If kvz = 3 Then qasvn11 = qasvn12 : qasvn12 = qvq : qfavf = qfaf : qfaf = qft
		If kvz = 3 Then Call Command3_Click(Command3, New System.EventArgs())
		
		
		' kvz = 4 means tensile bars were increased after a compressed pass. Resetting it to 3
		' keeps the checks below using both layers.
		If kvz = 4 Then kvz = 3
		
		' Flanged check: if Rs*As fits within Rb*bf'*hf' + Rsc*As', the compression zone lies in
		' the flange and the section is designed as width bf'. Otherwise X follows from the web,
		' capped at xr*h0, or the run stops when ktra = 1.
		If _Toolbar4_Button1.Checked = False And _Toolbar4_Button4.Checked = False Then
			
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение Rs*As = " & VB6.Format(qra * qfaf, "0.0####") & "кг" & s13
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ширина верхней полки bf' = " & VB6.Format(jb_, "0.0####") & "см" & s13
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота верхней полки hf' = " & VB6.Format(jhf, "0.0####") & "см" & s13
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Проверяем условие (8.6): Rs*As <= Rb*bf'*hf' + Rsc*As' = " & VB6.Format(qrb * jb_ * jhf + qfavf * Val(Combo3.Text), "0.0####") & "кг" & s13
			If qra * qfaf <= qrb * jb_ * jhf + qfavf * Val(Combo3.Text) Then
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие выполняется - расчет выполняем как прямоугольного сечения шириной bf'" & s13
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Принимаем b = bf'" & s13
				qb = jb_
			Else
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие (8.6) не выполняется" & s13
				qrx = (qra * qfaf - Val(Combo3.Text) * qfavf - qrb * (jb_ - qb) * jhf) / qrb / qb
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны (формула 8.8) Х = (Rs*As-Rsc*As'-Rb*(bf-b)*hf)/Rb/b = " & VB6.Format(qrx, "0.0####") & "см" & s13
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Er*h0 = " & VB6.Format(qsr * qh0, "0.0####") & "см" & s13
				
				If qrx > qsr * qh0 Then
					If ktra = 1 Then MsgBox("Согласно требования СП63.13330.2012 п.Л.3.2 при Х > Er*h0 расчет необходимо выполнять по НДМ.", MsgBoxStyle.Exclamation, "Сообщение") : GoTo L35
					
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "При Х > Er*h0 принимаем Х = Er*h0" & s13
					qrx = qsr * qh0
				End If
				qmmm = qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)) + qrb * (jb_ - qb) * jhf * (qh0 - 0.5 * jhf)
				If qm <= qmmm Then
					
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения обеспечена M <= Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')+Rb*(bf-b)*hf*(h0-hf/2) = " & VB6.Format(qmmm, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения обеспечена M <= Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')+Rb*(bf-b)*hf*(h0-hf/2)=" & VB6.Format(qmmm, "0.0###") & "кг*см " & s13
					
					If qm / qmmm <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
					If qm / qmmm > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / qmmm, "0.00")
					
				Else
					' On failure with a larger index still available, the next tensile index is
					' forced (ie = kchr+2 is the next qa) and selection repeats at L12.
					If kchr <> 15 And ergr.Checked = True Then
						ie = kchr + 2
						
						Option3(kchr).Checked = False
						kchr = -1
						
						qfaf = 0
						GoTo L12
					End If
					Text5.Text = Text5.Text & "Прочность сечения не обеспечена M > Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')+Rb*(bf-b)*hf*(h0-hf/2) = " & VB6.Format(qmmm, "0.0###") & "кг*см " & s13
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M > Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')+Rb*(bf-b)*hf*(h0-hf/2) = " & VB6.Format(qmmm, "0.0###") & "кг*см " & s13
					
					Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / qmmm, "0.00")
				End If
				GoTo L35
			End If
		End If
		
		
		
		
		If qfaf > 0 And kvz = 0 Then
			' X = Rs*As/(Rb*b). 3650*3.925/(115*20) is about 6.23 cm. Below xr*h0, the capacity is
			' Rs*As*(h0-X/2).
			qrx = qra * qfaf / qrb / qb
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны (формула 8.5) Х=Rs*As/Rb/b=" & VB6.Format(qrx, "0.0####") & "см" & s13
			If qrx < qsr * qh0 Then
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие X<Er*h0 выполняется - проверяем прочность сечения :" & s13
				If qm <= qra * qfaf * (qh0 - 0.5 * qrx) Then
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения обеспечена M <= Rs*As*(h0-0.5*X)=" & VB6.Format(qra * qfaf * (qh0 - 0.5 * qrx), "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения обеспечена M <= Rs*As*(h0-0.5*X)=" & VB6.Format(qra * qfaf * (qh0 - 0.5 * qrx), "0.0###") & "кг*см " & s13
					
					If qm / (qra * qfaf * (qh0 - 0.5 * qrx)) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
					If qm / (qra * qfaf * (qh0 - 0.5 * qrx)) > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / (qra * qfaf * (qh0 - 0.5 * qrx)), "0.00")
				Else
					If kchr <> 15 And ergr.Checked = True Then
						ie = kchr + 2
						
						Option3(kchr).Checked = False
						kchr = -1
						
						qfaf = 0
						GoTo L12
					End If
					Text5.Text = Text5.Text & "Прочность сечения не обеспечена M > Rs*As*(h0-0.5*X)=" & VB6.Format(qra * qfaf * (qh0 - 0.5 * qrx), "0.0###") & "кг*см " & s13
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M > Rs*As*(h0-0.5*X)=" & VB6.Format(qra * qfaf * (qh0 - 0.5 * qrx), "0.0###") & "кг*см " & s13
					
					Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / (qra * qfaf * (qh0 - 0.5 * qrx)), "0.00")
					
				End If
			Else
				
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие X<Er*h0 не выполняется - проверяем прочность сечения :" & s13
				Text5.Text = Text5.Text & "Условие X<Er*h0 не выполняется" & s13
				If ktra = 1 Then GoTo L26
				
				' X beyond xr*h0 caps the capacity at ar*Rb*b*h0^2. When ktra = 1, nemetal at L26
				' handles this case instead.
				If qm <= qar * qb * qrb * qh0 ^ 2 Then
					
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения обеспечена M <= Ar*Rb*h0*h0*b=" & VB6.Format(qar * qrb * qb * qh0 ^ 2, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения обеспечена M <= Ar*Rb*h0*h0*b=" & VB6.Format(qar * qrb * qb * qh0 ^ 2, "0.0###") & "кг*см " & s13
					If qm / (qar * qrb * qb * qh0 ^ 2) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
					If qm / (qar * qrb * qb * qh0 ^ 2) > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / (qar * qb * qrb * qh0 ^ 2), "0.00")
					
				Else
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M > Ar*Rb*h0*h0*b=" & VB6.Format(qar * qrb * qb * qh0 ^ 2, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения не обеспечена M > Ar*Rb*h0*h0*b=" & VB6.Format(qar * qb * qrb * qh0 ^ 2, "0.0###") & "кг*см " & s13
					
					
					If kchr <> 15 And ergr.Checked = True Then
						ie = kchr + 2
						
						Option3(kchr).Checked = False
						kchr = -1
						
						qfaf = 0
						
						GoTo L12
					ElseIf ergr.Checked = True And kchr <> -1 Then
						Option3(kchr).Checked = False
						kchr = -1
					End If
					Text5.Text = Text5.Text & "Прочность сечения не обеспечена M > Ar*Rb*h0*h0*b=" & VB6.Format(qar * qb * qrb * qh0 ^ 2, "0.0###") & "кг*см " & s13
					
					Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text8(0).Text = "Mа:" & VB6.Format(qm / (qar * qb * qrb * qh0 ^ 2), "0.00")
					
				End If
				
			End If
		End If
		
		
		
		
		' The steps below apply only when both layers have actual area. Other cases go straight to
		' the summary.
		If Not (kvz = 3 And qfaf > 0 And qfavf > 0) Then GoTo L35
		' X counts the compressed bars, while X1 ignores them. X1 decides whether the limit 2a'
		' applies at L34.
		qrx = (qra * qfaf - Val(Combo3.Text) * qfavf) / qrb / qb
		qrx1 = qra * qfaf / qrb / qb
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны (формула 8.5) Х = (Rs*As-Rsc*As')/Rb/b = " & VB6.Format(qrx, "0.0####") & "см" & s13
		Text5.Text = Text5.Text & "Высота сжатой зоны X = " & VB6.Format(qrx, "0.0####") & "см" & s13
		
		
		' With t319 checked, exceeding xr goes to L27, which enlarges the compressed bars instead
		' of continuing.
		If t319.Checked = True And qrx / qh0 > qsr Then GoTo L27
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны без учета сжатой арматуры (формула 8.5) Х1 = (Rs*As)/Rb/b = " & VB6.Format(qrx1, "0.0####") & "см" & s13
		Text5.Text = Text5.Text & "Высота сжатой зоны без сжатой арматуры Х1 = " & VB6.Format(qrx1, "0.0####") & "см" & s13
		
		
		' X <= 0 or X1 < 2a' switches to the lever-arm check of formula 8.9 at L34.
		If qrx <= 0 Or qrx1 < 2 * Val(Text1(25).Text) Or qrx <= 0 And qrx1 < 2 * Val(Text1(25).Text) Then
			
			If kot = 1 And qrx <= 0 And qrx1 >= 2 * Val(Text1(25).Text) Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны Х<=0 - выполняем проверку по формуле 8.9" & s13
			If kot = 1 And qrx1 < 2 * Val(Text1(25).Text) Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны Х1<2*a' - выполняем проверку по формуле 8.9, подставив вместо а' значение x/2" & s13
			GoTo L34
		End If
		
L26: 
		Call nemetal()
		' With ktra = 1 and X/h0 above xr, X is replaced by qrx3 from nemetal and the capacity is
		' checked directly at L29.
		If ktra = 1 And qrx / qh0 > qsr Then
			qrx = qrx3
			GoTo L29
		End If
		GoTo L28
		
L27: 
		kolfix = 0
		shagfix = 0
		If ergr.Checked = True Then
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие E=X/h0<=Er не выполняется" & s13
			Text5.Text = Text5.Text & "Условие E=X/h0<=Er не выполняется" & s13
			' The compressed layer keeps its count and spacing (kolfix/shagfix) and only moves to
			' a larger diameter via ir1 at L30.
			kolfix = qrkv
			shagfix = qrshv11
			GoTo L30
		End If
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие E=X/h0<=Er не выполняется" & s13
		
		Text5.Text = Text5.Text & "Условие E=X/h0<=Er не выполняется" & s13
		
		If krss = 1 Then
			krss = 0
			sarz = ""
			
			Option6.Checked = True
		End If
		If (krs > 2) And ktr = 0 Then obmen()
		If (Option4.Checked = True Or Option6.Checked = True) And (krs = 2 Or krs = 1) And ktr = 0 Then obmen()
		Text5.BackColor = System.Drawing.Color.Red
		Exit Sub
		
L28: 
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Относительная высота сжатой зоны Е=X/h0=" & VB6.Format(qrx / qh0, "0.0####") & s13
		
		If Not (qrx / qh0 <= qsr) Then GoTo L32
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие E = X/h0 <= Er выполняется - прочность сечения проверяем по формулам 8.3 и 8.4:" & s13
L29: 
		' Capacity with both layers: Rb*b*X*(h0-X/2) + Rsc*As'*(h0-a').
		If qm <= qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)) Then
			
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения обеспечена M<Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')=" & VB6.Format(qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			Text5.Text = Text5.Text & "Прочность сечения обеспечена M < Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a') = " & VB6.Format(qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			If qm / (qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
			If qm / (qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))) > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
			Text8(0).Text = "Mа:" & VB6.Format(qm / (qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))), "0.00")
			GoTo L35
		End If
		
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M > Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a') = " & VB6.Format(qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
		' On failure the tensile layer is enlarged first (kvz = 4). Only when it is already at
		' index 15 does L30 try the compressed layer.
		If kchr <> 15 Then
			If kchr <> 15 And ergr.Checked = True Then
				
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем растянутую арматуру" & s13
				ie = kchr + 2
				Option3(kchr).Checked = False
				kvz = 4
				kchr = -1
				
				qfaf = 0
				
				GoTo L12
			End If
			GoTo L31
		End If
		
L30: 
		If kchs <> 15 And ergr.Checked = True Then
			
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем сжатую арматуру" & s13
			Text5.Text = Text5.Text & "Увеличиваем сжатую арматуру" & s13
			
			' The next compressed index skips over 2 and 4, which the loop hands to vnvn and ljk:
			' kchs 0 (qa 1) jumps to qa 3, and kchs 2 (qa 3) jumps to qa 5.
			If kchs <> 0 And kchs <> 2 Then ir1 = kchs + 2
			If kchs = 0 Or kchs = 2 Then ir1 = kchs + 3
			qvq = qasvn12
			qft = qfaf
			qasvn12 = qasvn11
			qfaf = 0
			Call Command5_Click(Command5, New System.EventArgs())
			kvz = 3
			Option3(kchs).Checked = False
			kchs = -1
			qfavf = 0
			
			sys9 = sys8
			GoTo L12
		End If
		
' L31 is a final failure: both choices are cleared, the panels reset and everything turns red.
L31: 
		kolfix = 0
		shagfix = 0
		If ergr.Checked = True And kchr <> -1 Then
			Call Command3_Click(Command3, New System.EventArgs())
			Option3(kchr).Checked = False
			kchr = -1
		End If
		If ergr.Checked = True And kchs <> -1 Then
			Call Command5_Click(Command5, New System.EventArgs())
			Option3(kchs).Checked = False
			kchs = -1
		End If
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M>=Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')=" & VB6.Format(qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
		
		Text5.Text = Text5.Text & "Прочность сечения не обеспечена M>=Rb*b*X*(h0-0.5*X)+Rsc*As'*(h0-a')=" & VB6.Format(qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
		
		Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		Text8(0).Text = "Mа:" & VB6.Format(qm / (qrb * qb * qrx * (qh0 - 0.5 * qrx) + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))), "0.00")
		GoTo L35
		
L32: 
		If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Условие E=X/h0<=Er не выполняется - прочность сечения проверяем по формуле :" & s13
		' With X/h0 above xr, the capacity uses the boundary value ar*Rb*b*h0^2 plus the
		' compressed bars.
		If qm < qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)) Then
			
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения обеспечена M<Ar*Rb*b*h0*h0+Rsc*As'*(h0-a')=" & VB6.Format(qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			Text5.Text = Text5.Text & "Прочность сечения обеспечена M<Ar*Rb*b*h0*h0+Rsc*As'*(h0-a')=" & VB6.Format(qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			If qm / (qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
			If qm / (qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))) > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
			Text8(0).Text = "Mа:" & VB6.Format(qm / (qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))), "0.00")
			
		Else
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M >= Ar*Rb*b*h0*h0+Rsc*As'*(h0-a')=" & VB6.Format(qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			If kchr <> 15 Then
				If kchr <> 15 And ergr.Checked = True Then
					
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем растянутую арматуру" & s13
					ie = kchr + 2
					Option3(kchr).Checked = False
					kvz = 4
					kchr = -1
					
					qfaf = 0
					
					GoTo L12
				End If
				
			ElseIf kchs <> 15 And ergr.Checked = True Then
				
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем сжатую арматуру" & s13
				
				If kchs <> 0 And kchs <> 2 Then ir1 = kchs + 2
				If kchs = 0 Or kchs = 2 Then ir1 = kchs + 3
				qvq = qasvn12
				qft = qfaf
				qasvn12 = qasvn11
				qfaf = 0
				Call Command5_Click(Command5, New System.EventArgs())
				kvz = 3
				Option3(kchs).Checked = False
				kchs = -1
				qfavf = 0
				GoTo L12
			End If
			If ergr.Checked = True And kchr <> -1 Then
				Call Command3_Click(Command3, New System.EventArgs())
				
				Option3(kchr).Checked = False
				kchr = -1
			End If
			If ergr.Checked = True And kchs <> -1 Then
				Call Command5_Click(Command5, New System.EventArgs())
				Option3(kchs).Checked = False
				kchs = -1
			End If
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения не обеспечена M >= Ar*Rb*b*h0*h0+Rsc*As'*(h0-a')=" & VB6.Format(qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			
			Text5.Text = Text5.Text & "Прочность сечения не обеспечена M >= Ar*Rb*b*h0*h0+Rsc*As'*(h0-a')=" & VB6.Format(qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
			Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
			Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
			Text8(0).Text = "Mа:" & VB6.Format(qm / (qar * qrb * qb * qh0 ^ 2 + Val(Combo3.Text) * qfavf * (qh0 - Val(Text1(25).Text))), "0.00")
		End If
		GoTo L35
		
L34: 
		
		If kvz = 3 And qfaf > 0 And qfavf > 0 Then
			
			qrx = (qra * qfaf - Val(Combo3.Text) * qfavf) / qrb / qb
			qrx1 = qra * qfaf / qrb / qb
			' Formula 8.9 uses lever arm h0-a' when X <= 0, and h0-X1/2 when X1 < 2a'.
			If qrx <= 0 And qrx1 >= 2 * Val(Text1(25).Text) Then qmm122 = qra * qfaf * (qh0 - Val(Text1(25).Text))
			If qrx1 < 2 * Val(Text1(25).Text) Then qmm122 = qra * qfaf * (qh0 - qrx1 / 2)
			If qm <= qmm122 Then
				If qrx <= 0 And qrx1 >= 2 * Val(Text1(25).Text) Then
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X<0 обеспечена M<=Rs*As*(h0-a')=" & VB6.Format(qra * qfaf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения при X<0 обеспечена M <= Rs*As*(h0-a')=" & VB6.Format(qra * qfaf * (qh0 - Val(Text1(25).Text)), "0.0###") & "кг*см " & s13
				Else
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X1<2*a' обеспечена M<=Rs*As*(h0-X1/2)=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения при X<2*a' обеспечена M <= Rs*As*(h0-X1/2)=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
				End If
				
				If qm / qmm122 <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				If qm / qmm122 > 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
				Text8(0).Text = "Mа:" & VB6.Format(qm / qmm122, "0.00")
			Else
				
				If qrx <= 0 And qrx1 >= 2 * Val(Text1(25).Text) Then
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X<0 не обеспечена M > Rs*As*(h0-a')=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
				Else
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X1<2*a'не обеспечена M > Rs*As*(h0-X1/2)=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
				End If
				
				If kchr <> 15 Then
					If kchr <> 15 And ergr.Checked = True Then
						If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем растянутую арматуру" & s13
						ie = kchr + 2
						Option3(kchr).Checked = False
						kvz = 4
						kchr = -1
						
						qfaf = 0
						
						GoTo L12
					End If
					
				ElseIf kchs <> 15 And ergr.Checked = True Then
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Увеличиваем сжатую арматуру" & s13
					
					If kchs <> 0 And kchs <> 2 Then ir1 = kchs + 2
					If kchs = 0 Or kchs = 2 Then ir1 = kchs + 3
					qvq = qasvn12
					qft = qfaf
					qasvn12 = qasvn11
					qfaf = 0
					Call Command5_Click(Command5, New System.EventArgs())
					kvz = 3
					Option3(kchs).Checked = False
					kchs = -1
					qfavf = 0
					
					GoTo L12
					
				End If
				If qrx <= 0 And qrx1 >= 2 * Val(Text1(25).Text) Then
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X<0 не обеспечена M > Rs*As*(h0-a')=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения при X<0 не обеспечена M > Rs*As*(h0-a')=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
				Else
					If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Прочность сечения при X1<2*a' не обеспечена M > Rs*As*(h0-X1/2)=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
					Text5.Text = Text5.Text & "Прочность сечения при X1<2*a' не обеспечена M > Rs*As*(h0-X1/2)=" & VB6.Format(qmm122, "0.0###") & "кг*см " & s13
				End If
				
				
				If ergr.Checked = True And kchr <> -1 Then
					Call Command3_Click(Command3, New System.EventArgs())
					Option3(kchr).Checked = False
					kchr = -1
				End If
				If ergr.Checked = True And kchs <> -1 Then
					Call Command5_Click(Command5, New System.EventArgs())
					Option3(kchs).Checked = False
					kchs = -1
				End If
				
				Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
				Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
				Text8(0).Text = "Mа:" & VB6.Format(qm / qmm122, "0.00")
				
				
			End If
		End If
		
		
		
		sys9 = sys8
L35: 
		
		' The summary repeats X, xr and the moment for every path that reached L35, including the
		' failed ones.
		Text5.Text = Text5.Text & "Относительная высота сжатой зоны Е:" & VB6.Format(qrx / qh0, "0.0###") & s13
		
		Text5.Text = Text5.Text & "Граничная относительная" & s13 & "высота сжатой зоны Еr: " & VB6.Format(qsr, "0.0###") & s13
		
		Text5.Text = Text5.Text & "Высота сжатой зоны X, cм: " & VB6.Format(qrx, "0.0###") & s13
		Text5.Text = Text5.Text & "Значение Er*h0, cм: " & VB6.Format(qsr * qh0, "0.0###") & s13
		Text5.Text = Text5.Text & s13
		
		If ktr = 0 And krs <> 4 Then Text5.Text = Text5.Text & "Нагрузка, кг/м: " & Str(Int(q * 1000) / 1000) & s13
		If ktr = 0 And krs = 4 Then Text5.Text = Text5.Text & "Нагрузка (q1/q2), кг/м: " & Str(Int(q * 1000) / 1000) & "/" & Str(Int(q55 * 1000) / 1000) & s13
		
		Text5.Text = Text5.Text & "MAX Момент, кг*см: " & Str(Int(qm * 1000) / 1000) & s13
		Text5.Text = Text5.Text & s13
		
		If errtg.Checked = True Then
			Text5.Text = Text5.Text & "Проверка растянутой арматуры:" & s13
		Else
			Text5.Text = Text5.Text & "Подбор растянутой арматуры:" & s13
		End If
		
		
		
		' No actual area, or a compressed pass without compressed area, marks the result red even
		' if a message above reported success.
		If qfaf <= 0 Then Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		If qfavf <= 0 And kvz = 3 Then Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		If ergr.Checked = True Then Text5.Text = Text5.Text & "Требуемая площадь (растянутая), cм2: " & VB6.Format(qasvn12, "0.0###") & s13
		
		If Command <> "ton" Then Text5.Text = Text5.Text & "Фактическая площадь (растянутая), cм2: " & VB6.Format(Math.Abs(qfaf), "0.0###") & s13 & s13
		
		If errtg.Checked = True And qfaf = 0 Then Text5.Text = Text5.Text & "(заданный диаметр не проходит) " & s13 & s13
		If errtg.Checked = True And qfaf < 0 Then Text5.Text = Text5.Text & "(заданный диаметр не проходит по проценту армирования) " & s13 & s13
		If ergr.Checked = True And qfaf = 0 Then Text5.Text = Text5.Text & "(не удалось подобрать арматуру) " & s13 & s13
		
		If ergr.Checked = True And qfaf = 0 And kot = 1 Then Form3.R1.Text = Form3.R1.Text & "(не удалось подобрать арматуру) " & s13 & s13
		
		If kvz = 3 Then
			If errtg.Checked = True Then
				Text5.Text = Text5.Text & "Проверка сжатой арматуры:" & s13
			Else
				Text5.Text = Text5.Text & "Подбор сжатой арматуры:" & s13
			End If
			
			
			If ergr.Checked = True Then Text5.Text = Text5.Text & "Требуемая площадь (сжатая), cм2: " & VB6.Format(qasvn11, "0.0###") & s13
			Text5.Text = Text5.Text & "Фактическая площадь (сжатая), cм2: " & VB6.Format(Math.Abs(qfavf), "0.0###") & s13 & s13
			If errtg.Checked = True And qfavf = 0 Then Text5.Text = Text5.Text & "(заданный диаметр не проходит) " & s13 & s13
			If errtg.Checked = True And qfavf < 0 Then Text5.Text = Text5.Text & "(заданный диаметр не проходит по проценту армирования) " & s13 & s13
			If ergr.Checked = True And qfavf = 0 Then Text5.Text = Text5.Text & "(не удалось подобрать арматуру) " & s13 & s13
			If ergr.Checked = True And qfavf = 0 And kot = 1 Then Form3.R1.Text = Form3.R1.Text & "(не удалось подобрать арматуру) " & s13 & s13
		End If
		
L36: 
		Text5.Text = Text5.Text & s13
		
		
		' After a successful support pass, its tables, indices, diameters and counts are saved.
		' The three-character "Mа:"-style prefix is cut from Text8 ("Mа:0.85" gives "0.85"), and
		' the span pass starts at L1 with Option5 checked.
		If krss = 1 And Option4.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> 255) Then
			Call Command3_Click(Command3, New System.EventArgs())
			t11 = Text3.Text
			t12 = Text4.Text
			t13 = Text6.Text
			Call Command5_Click(Command5, New System.EventArgs())
			t111 = Text3.Text
			t121 = Text4.Text
			t131 = Text6.Text
			k14 = kchs
			k13 = kchr
			qrdv1 = qrdv
			qrkv1 = qrkv
			qrshv2 = qrshv1
			qrdn1 = qrdn
			qrkn1 = qrkn
			qrshn2 = qrshn1
			If kot = 1 Then Form3.R1.Text = Form3.R1.Text & s13 & "***Выполняем расчет на пролетный момент***" & s13
			Text5.Text = Text5.Text & s13 & "***Выполняем расчет на пролетный момент***" & s13
			s80 = Text8(0).Text
			s81 = Text8(1).Text
			
			s80 = VB.Right(s80, Len(s80) - 3)
			s81 = VB.Right(s81, Len(s81) - 3)
			
			sarz = ""
			
			' With arz checked and no top count, the span pass is pre-loaded with the support
			' tensile count and spacing. The original texts are parked in sarz1..sarz4 and
			' restored later.
			If arz.Checked = True And Val(ksst.Text) = 0 And ergr.Checked = True Then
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
			
			
			If ergr.Checked = True Then kchs = -1 : kchr = -1 : Call obmen() Else Call obmen()
			
			
			If mnvrprt.Checked = True Then am = qm
			
			Option5.Checked = True
			
			GoTo L1
		ElseIf krss = 1 And Option4.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = 255) Then
			
			Call obmen()
			Option6.Checked = True
			krss = 0
		End If
		
		
		If krss = 1 And Option5.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> 255) Then
			' Each side keeps the larger of the two passes, compared by diameter times count
			' rather than by area: for example 1.2*3=3.6 loses to 1.0*4=4.0, so the support result
			' is restored.
			If qrdv * qrkv < qrdn1 * qrkn1 Then
				sys9 = sys8
				
				Call Command5_Click(Command5, New System.EventArgs())
				Text3.Text = t11
				Text4.Text = t12
				Text6.Text = t13
				kchs = k13
				qrdv = qrdn1
				qrkv = qrkn1
				
				qrshv1 = qrshn2
				Option6.Checked = True
				kop3 = 1
				
				Option3(kchs).Checked = True
				kop3 = 0
			End If
			If qrdn * qrkn < qrdv1 * qrkv1 Then
				Call Command3_Click(Command3, New System.EventArgs())
				Text3.Text = t111
				Text4.Text = t121
				Text6.Text = t131
				kchr = k14
				qrdn = qrdv1
				qrkn = qrkv1
				qrshn1 = qrshv2
				Option6.Checked = True
				kop3 = 1
				
				Option3(kchr).Checked = True
				kop3 = 0
			End If
			
			If mnvrprt.Checked = True Then nm0 = qm : nm = qm
			If kot = 1 And qrkv <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем верхнюю арматуру диаметром: " & VB6.Format(qrdv * 10, "0") & "мм - " & VB6.Format(qrkv, "0") & "шт." & s13
			If kot = 1 And qrkn <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем нижнюю арматуру диаметром: " & VB6.Format(qrdn * 10, "0") & "мм - " & VB6.Format(qrkn, "0") & "шт." & s13
			Call ss880()
			
			krss = 0
			
			qrx = 0
			
			' The restore is crosswise: the value saved from krst goes back into ksst and the
			' reverse, and the same for shp and shp1.
			If sarz <> "" Then krst.Text = sarz2 : ksst.Text = sarz1 : shp1.Text = sarz4 : shp.Text = sarz3 : sarz = ""
			
			If dsys6 <> 1 Then If izaplent = 0 And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L4
			'если расчет верхний на опорный момент то:
			If qrkn > 0 And qrkv > 0 Then
				Call Command5_Click(Command5, New System.EventArgs())
				t11 = Text3.Text
				t12 = Text4.Text
				t13 = Text6.Text
				Call Command3_Click(Command3, New System.EventArgs())
				t112 = Text3.Text
				t122 = Text4.Text
				t132 = Text6.Text
				
				k14 = kchs
				k13 = kchr
				
				sarz1 = krst.Text
				sarz2 = ksst.Text
				sarz3 = shp1.Text
				sarz4 = shp.Text
				bd = ""
				
				' CShort of a Boolean gives -1 for True, so kerrtg = 0 means check mode was off
				' before and must be switched back to ergr afterwards.
				kerrtg = CShort(errtg.Checked)
				bd = Text5.Text
				
				If hkdj.Checked = False Then n1 = 1 Else n1 = 0
				If errtg.Checked = False Then Call errtg_Click(errtg, New System.EventArgs())
				
				
				krst.Text = Str(qrkv)
				ksst.Text = Str(qrkn)
				shp1.Text = Str(qrshn1)
				shp.Text = Str(qrshv1)
				
				kchs = k13
				kchr = k14
				
				If kot = 1 Then Form3.R1.Text = Form3.R1.Text & s13 & "***Выполняем окончательную проверку прочности на опорный момент***" & s13
				Text5.Text = Text5.Text & s13 & "***Итоговая проверку прочности на опорный момент***" & s13
				kkonzs = 1
				TextBox39.Text = Text1(20).Text
				Text1(20).Text = Text1(25).Text
				Text1(25).Text = TextBox39.Text
				nm0 = 0
				GoTo L1
			End If
		End If
		
		
		If dsys66 <> 1 Then If izaplent = 0 And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
		
		
		' After the final check the mode, tables, indices, texts and covers are put back, and qh0
		' is recomputed from the restored cover.
		If bd <> "" Then
			qrx = 0
			If kerrtg = 0 Then
				Call ergr_Click(ergr, New System.EventArgs())
				If n1 = 1 And hkdj.Checked = True Then n1 = 0 : Call hkdj_Click(hkdj, New System.EventArgs())
			End If
			
			kchs = k14 : kchr = k13
			Call Command5_Click(Command5, New System.EventArgs())
			Text3.Text = t11
			Text4.Text = t12
			Text6.Text = t13
			Call Command3_Click(Command3, New System.EventArgs())
			Text3.Text = t112
			sys9 = sys8
			Text4.Text = t122
			Text6.Text = t132
			
			krst.Text = sarz1
			ksst.Text = sarz2
			shp1.Text = sarz3
			shp.Text = sarz4
			
			
			bd = ""
			TextBox39.Text = Text1(20).Text
			Text1(20).Text = Text1(25).Text
			Text1(25).Text = TextBox39.Text
			qh0 = qh - Val(Text1(20).Text)
		End If
		If krss = 1 And Option5.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = 255 And sarz <> "") Then
			krst.Text = sarz2
			ksst.Text = sarz1
			shp1.Text = sarz4
			shp.Text = sarz3
			sarz = ""
			Option6.Checked = True
			krss = 0
		End If
		
		' krs 3 or 4 made the matching obmen call at entry, so it is undone here and h0 is
		' recomputed.
		If (krs = 4 Or krs = 3) And ktr = 0 And dfr.Checked = True Then
			obmen()
			qh0 = qh - Val(Text1(20).Text)
		End If
		
		
		If sys1 = "" And sys2 = "" And sys3 = "" And sys4 = "" And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L4
		
L37: 
		
		irepeat = 0
		' itext5 records whether the flexural result is red, before the crack steps change the
		' colours.
		If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then itext5 = 1 Else itext5 = 0
		
		' The crack checks run only when the concrete-only ratio in Text8(1) is not green, Text5
		' is not red and at least one face has bars. kot = 0 keeps rastre out of the report in
		' command or ivn runs, and be saves Text5.
		If mnvrprt.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor) <> 65280) And (System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> 255) And (qrkn > 0 Or qrkv > 0) Then
			If Command <> "" Or ivn = 1 Then kot = 0 : be = Text5.Text
			' With a support moment recorded (nm0 <> 0), the faces and the bar diameters and
			' counts are swapped and qm becomes the support moment am, so that rastre checks that
			' face before the swap is reversed.
			If nm0 <> 0 Then
				'перерасчет всего на верхний
				Call obmen()
				'меняем сами арматуры
				qkgf = qrdv
				qrdv = qrdn
				qrdn = qkgf
				
				qkgf = qrkv
				qrkv = qrkn
				qrkn = qkgf
				qm = am
			End If
			
			If nm0 = 0 And nm <> 0 And kpaptr1 = 0 Then sqmm = "на положительный момент" : qrmmaxcrc3 = qrmmaxcrc2 : itrm = 2
			If qmmx = 0 And qmmx1 < 0 And kpaptr1 = 1 Then sqmm = "на положительный момент" : qrmmaxcrc3 = qrmmaxcrc2 : itrm = 2
			If qmmx = 0 And qmmx1 > 0 And kpaptr1 = 1 Then sqmm = "на отрицательный момент" : qrmmaxcrc3 = qrmmaxcrc1 : itrm = 1
			
			kwall = kwall
			
			If itrm = 1 Then If qmaxleftall <> 0 Or qmaxrightall <> 0 Then If qrmmax3 <> 0 Then mn_progib(0).Checked = False
			Call rastre()
			If Command <> "" Or ivn = 1 Then kot = 1 : If Command <> "ton" Then Text5.Text = be
			If nm0 <> 0 Then
				'пересчет всего на нижний
				Call obmen()
				'меняем сами арматуры обратно
				qkgf = qrdv
				qrdv = qrdn
				qrdn = qkgf
				
				qkgf = qrkv
				qrkv = qrkn
				qrkn = qkgf
			End If
			If ergr.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = 255 Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = 255 Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = 255 And hrthdcd.Checked = True) And kpaptr1 = 0 Then
				If (kwall1 <> 0 Or Command = "svaya") And ks77 = 1 Or kpaptr > 100 Then GoTo L38
				
				If kpapvn >= 1 Then kpapvn = kpapvn + 1 : irepeat = 1
				Form3.R1.Text = sfrm3
				GoTo L1
				
			End If
L38: 
			
			If sys11 = "" And sys22 = "" And sys33 = "" And sys44 = "" And (kcom > 6 And Command <> "" Or Command = "") Then GoTo L0
			
			
			qmcrcf = qmcrcf1
			qfm11 = qfm1
			qfm22 = qfm2
			qfm33 = qfm3
			qfm44 = qfm4
			qfm55 = qfm5
			
			qasprnff = qasprnf
			qasprvff = qasprvf
			If ktra = 1 Then qasprvff = 0
			If i105 = -1 Then mn_progib(0).Checked = True
			
			
			' For the second moment sign, the first crack ratios are saved in kikt441/442, the
			' faces are swapped, and rastre runs again. A zero in Text1(28) is replaced by a tiny
			' value, and the decimal comma is turned into a dot.
			If nm0 = 0 And nm <> 0 And kpaptr1 = 0 Or qmmx = 0 And qmmx1 <> 0 And kpaptr1 = 1 Then
				kikt441 = qkitr
				kikt442 = qkitr1
				
				'перерасчет всего на верхний
				Call obmen()
				
				qkgf = qrdv
				qrdv = qrdn
				qrdn = qkgf
				
				qkgf = qrkv
				qrkv = qrkn
				qrkn = qkgf
				
				sqmm = "на отрицательный момент" : qrmmaxcrc3 = qrmmaxcrc2
				
				If qmmx = 0 And qmmx1 < 0 And kpaptr1 = 1 Then sqmm = "на отрицательный момент" : qrmmaxcrc3 = qrmmaxcrc1 : itrm = 1
				If qmmx = 0 And qmmx1 > 0 And kpaptr1 = 1 Then sqmm = "на положительный момент" : qrmmaxcrc3 = qrmmaxcrc2 : itrm = 2
				
				If nm0 = 0 And nm <> 0 And kpaptr1 = 0 Then qm = nm
				If qmmx = 0 And qmmx1 <> 0 And kpaptr1 = 1 Then qm = Math.Abs(qmmx1) : Text1(28).Text = VB.Replace(VB6.Format(qmmx11, "0.0##############"), ",", ".")
				If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
				Call rastre()
				sqmm = ""
				
				
				
				'перерасчет всего на нижний
				Call obmen()
				
				qkgf = qrdv
				qrdv = qrdn
				qrdn = qkgf
				
				qkgf = qrkv
				qrkv = qrkn
				qrkn = qkgf
				nm = 0
				qmmx1 = 0 : qmmx11 = 0 : nm0 = 0
				If ergr.Checked = True And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = 255 Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = 255 Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = 255 And hrthdcd.Checked = True) And kpaptr1 = 0 Then
					If Command <> "" Or ivn = 1 Then kot = 1 : Text5.Text = be
					
					Form3.R1.Text = sfrm3
					GoTo L1
				End If
				
				' The larger of the two long-term crack ratios is shown. -1 means the Rs,ser < Gs
				' case, and the colours follow the usual 0.9 and 1.0 bands.
				If kikt441 = -1 Then
					Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text23.Text = "Acrc: Rs,ser < Gs (продолж)"
				ElseIf kikt441 > qkitr And qkitr >= 0 Then
					Text23.Text = "Acrc:" & VB6.Format(kikt441, "0.00") & " (продолж)"
					If kikt441 <= 1 Then
						If kikt441 <= 0.9 Then Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
						If kikt441 > 0.9 Then Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					Else
						Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					End If
				End If
				
				If kikt442 = -1 Then
					Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					Text24.Text = "Acrc: Rs,ser < Gs (непродолж)"
				ElseIf kikt442 > qkitr1 And qkitr1 >= 0 Then
					Text24.Text = "Acrc:" & VB6.Format(kikt442, "0.00") & " (непродолж)"
					If kikt442 <= 1 Then
						If kikt442 <= 0.9 Then Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
						If kikt442 > 0.9 Then Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
					Else
						Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
					End If
				End If
			End If
			
			sqmm = ""
			
		End If
		
		
		
		If kwall1 <> 0 Or Command = "svaya" Then
			If ksvpl1 <> -333 Then
				Call cmmm()
			End If
			' Early pile/wall runs with bottom bars recompute through vnec. qm is reloaded from
			' Text1(17), and a crack repeat (kpapvn >= 1) goes back to L20 to pick bars again.
			If qrkn > 0 And kcom < 3 And kpapvn = 0 Then
				If izgib = 0 Then qksv120 = 0
				Call vnec()
				
				qm = Val(Text1(17).Text)
				If kpapvn >= 1 Then GoTo L20
			End If
		End If
		
		If kwall1 <> 0 And ivn = 0 Or Command = "svaya" And (kcom = 4 Or kcom = 6 Or kcom = 3 And Val(Text1(16).Text) < 0 Or kcom = 5 And Val(Text1(16).Text) < 0) Then
		Else
			' qh0 is restored from qh00 before the shear routine pop, because the passes above may
			' have left a different cover in it.
			qh0 = qh00
			qx = qx
			Call pop()
		End If
		
		
		Call enn()
		Call stat()
		If System.Drawing.ColorTranslator.ToOle(Text8(3).BackColor) = 255 And Command = "" And ivn = 0 And kpod = 0 And Command4.Text = "Плита" And irejrpl = 0 And keeer = 0 Then MsgBox("Для конструкций с поперечным армированием по расчету рекомендуется отключить режим 'Плита' !", 48, "Расчет на поперечку") : keeer = 1
		
		Call zas()
		
		If iogne = 1 Or iogne = 2 Then Call ogne()
		
	End Sub
End Class
End Namespace
