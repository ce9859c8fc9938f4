' Checks a beam's inclined section against moment for one chosen span, using loads typed here and
' the section, materials and reinforcement that the balka form and its arrays st12 and st14 hold.
' The Option7 radio buttons pick the span. Command2, Command1 and Command3 copy h0, the bottom
' bars and the stirrups of that span into this form. Command5 turns all inputs into kg and cm,
' works out the ratio M/(Ms+Msw) and colours Text8(1) by it. When Check4 is ticked, Command5 also
' writes a report into Form3.R1, which ere1 and redss then format and illustrate. Comma handlers
' on the input boxes keep decimals readable by Val.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class formq
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Check1 serves span option 7 and Check2 every other span. The enabled one, when ticked, hides
	''' Frame2 and makes span changes refill h0 from balka through Command2.
	''' </summary>
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		MsgBox("Значение нагрузки необходимо задавать с учетом собственного веса конструкции.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Справка")
	End Sub
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		MsgBox("В расчете учитываются силы с привязкой Х<C=2*h0.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Справка")
	End Sub
	''' <summary>
	''' Runs whenever the form is activated. With balka.Combo6 past its first entry, the first
	''' ticked and enabled span option from 7 to 11 is replayed through Option7_CheckedChanged,
	''' which then sets the checks. Only when no such option is found are both checks disabled and
	''' Frame2 shown.
	''' </summary>
	Private Sub formq_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Dim i As Short
		If balka.Combo6.SelectedIndex <> 0 Then
			Check1.Enabled = True
			Check2.Enabled = True
		End If
		For i = 7 To 11
			If Option7(i).Enabled = True And Option7(i).Checked = True Then
				Option7_CheckedChanged(Option7.Item(i), New System.EventArgs())
				Exit Sub
			End If
		Next 
		If balka.Combo6.SelectedIndex <> 0 Then Check1.Enabled = False
		If balka.Combo6.SelectedIndex <> 0 Then Check2.Enabled = False
		If balka.Combo6.SelectedIndex <> 0 Then Frame2.Visible = True
	End Sub
	Private Sub formq_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
	End Sub
	Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option7.CheckedChanged
		' A switch also raises this event for the option losing its tick; only the newly ticked
		' option goes on.
		If Not eventSender.Checked Then Exit Sub
		Dim Index As Short = Option7.GetIndex(eventSender)
		
		' While the form is not shown, a tick leaves the checks and balka's options as they are.
		If Visible = False Then Exit Sub
		
		' The check of the other group is disabled, and Frame2 shows only while the enabled check
		' is unticked.
		If Index = 7 Then
			Check1.Enabled = True
			Check2.Enabled = False
			If Check1.CheckState = 1 Then
				Frame2.Visible = False
			Else
				Frame2.Visible = True
			End If
		Else
			Check2.Enabled = True
			Check1.Enabled = False
			If Check2.CheckState = 1 Then
				Frame2.Visible = False
			Else
				Frame2.Visible = True
			End If
		End If
		
		' The chosen span is mirrored on balka's own option of the same index.
		balka.Option7(Index).Checked = True
		
		' With more than two rows in balka.MS6 neither check can be used: both are cleared and
		' disabled, so the two calls below do nothing.
		If balka.MS6.Rows > 2 Then
			Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
			Check1.Enabled = False
			Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
			Check2.Enabled = False
		End If
		
		' CheckState 1 is Checked. A ticked and enabled check refreshes h0 from balka for the span
		' just chosen.
		If Check1.CheckState = 1 And Check1.Enabled = True Then Command2_Click(Command2, New System.EventArgs())
		If Check2.CheckState = 1 And Check2.Enabled = True Then Command2_Click(Command2, New System.EventArgs())
	End Sub
	' "Принять h0 с основной схемы": h0 = h - a from balka's section of the span chosen here (h per
	' span in st12, in metres; the section now on balka when none is kept), a = Text1(20) in cm.
	' Example: h 0.5 m and a 3 cm give h0 = 470 mm.
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Dim i As Short
		Dim h As Double
		h = Val(balka.Text1(0).Text)
		For i = 6 To 12
			If Option7(i).Checked And Val(st12(0, i)) > 0 Then h = Val(st12(0, i))
		Next i
		Text4.Text = VB6.Format(h * 1000 - Val(balka.Text1(20).Text) * 10, "0")
	End Sub
	' Ticked: X1 = L / 3 (mm), kept in the hidden Text15; unticked: Text15 shows for the user's X1.
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
		' Format "0" rounds to whole millimetres, so L 5000 gives 1667.
		If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then Text15.Text = VB6.Format(Val(Text9.Text) / 3, "0")
		Label16.Visible = Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
		Text15.Visible = Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
	End Sub
	' Ticked: C = 2h0 (mm), kept in the hidden Text16; unticked: Text16 shows for the user's C.
	Private Sub Check5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.CheckStateChanged
		' Uses the h0 already in Text4, so h0 must be set first; h0 470 gives C 940.
		If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then Text16.Text = VB6.Format(2 * Val(Text4.Text), "0")
		Label17.Visible = Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
		Text16.Visible = Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
	End Sub
	' "Принять As по результатам основного расчета": the bottom bars that balka's calculation took for
	' the span chosen here, as it keeps them in st14 (count in row 30, diameter in cm in row 33).
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim i As Short
		For i = 6 To 12
			If Option7(i).Checked Then
				' Only the ticked option's column is copied. The diameter in cm becomes mm for
				' Combo1, so 1.6 gives 16.
				Text1.Text = VB6.Format(Val(st14(30, i)), "0")
				Combo1.Text = VB6.Format(Val(st14(33, i)) * 10, "0")
			End If
		Next i
	End Sub
	' "Принять Asw ...": the stirrups of that span: the diameter's index in row 10 of st14 (the order
	' of Combo3, -1 when none was taken), the count in row 31, the step (mm) on that index's line of
	' balka's step list in row 19.
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Dim i, k As Short
		For i = 6 To 12
			k = Val(st14(10, i))
			' The tests guard the Split index. An empty row 10 would read as 0 through Val, and -1
			' or an index past the last line of the step list leaves the fields unchanged.
			If Option7(i).Checked And st14(10, i) <> "" And k >= 0 And k <= UBound(Split(st14(19, i), vbCrLf)) Then
				Combo3.SelectedIndex = k
				Text5.Text = VB6.Format(Val(st14(31, i)), "0")
				Text3.Text = Split(st14(19, i), vbCrLf)(k)
			End If
		Next i
	End Sub
	' "Расчет": the inclined section under moment after SP 63.13330 8.1.35, M <= Ms + Msw, in balka's
	' units (kg, cm). M is taken about the end of the section, X1 + C from the support, of the
	' reaction Q, of q1 + q2 on that length and of P where X lies on it. Ns = Rs*As, times ls/lan where
	' the bars' Ls is shorter than their anchorage length lan (10.3.24-10.3.25, straight bars in
	' tension: alpha = 1, As,cal/As,ef = 1). Rs, Rsw and Rbt are balka's, as its less_ reads them.
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		Dim nl, r, sp As String
		Dim rs, rsw, rbt, qq, q, p, x, x1, c, a, h0, ls, ds, asum, asw, sw, e1, l0an, lan, ns, ms, qsw, msw, m, k As Double
		' The ticks stand for L / 3 and 2h0 of the values now given.
		Check3_CheckStateChanged(Check3, New System.EventArgs())
		Check5_CheckStateChanged(Check5, New System.EventArgs())
		rs = Val(balka.Combo2.Text) : rsw = Val(balka.Combo4.Text) : rbt = Val(balka.Text1(6).Text)
		' Loads become kg and kg/cm: Q and P are multiplied by 1000, and q by 10, since 1000 kg
		' per metre is 10 kg per cm.
		qq = Val(Text2.Text) * 1000 : q = (Val(Text10.Text) + Val(Text13.Text)) * 10 : p = Val(Text12.Text) * 1000
		' Lengths typed in mm become cm, matching Rs and Rbt in kg/cm2.
		x = Val(Text11.Text) / 10 : x1 = Val(Text15.Text) / 10 : c = Val(Text16.Text) / 10
		h0 = Val(Text4.Text) / 10 : ls = Val(Text7.Text) / 10 : ds = Val(Combo1.Text) / 10
		' Bar count times the qd entry one past Combo1's index; Asw below follows the same pattern
		' with Combo3.
		asum = Val(Text1.Text) * qd(Combo1.SelectedIndex + 1)
		asw = Val(Text5.Text) * qd(Combo3.SelectedIndex + 1) : sw = Val(Text3.Text) / 10
		a = x1 + c
		' Example: Q 10000 kg, q 20 kg/cm and X1+C 180 cm give 1800000 - 324000 = 1476000 kg*cm.
		m = qq * a - q * a ^ 2 / 2
		sp = "M = Q*(X1+C)-(q1+q2)*(X1+C)^2/2"
		' P counts only when it lies between the support and the section end. A P of 5000 kg at X
		' 50 cm takes 5000*130 off the example above, leaving 826000.
		If x < a Then m = m - p * (a - x) : sp = sp & "-P*(X1+C-X)"
		sp = sp & " = " & VB6.Format(m, "0.0") & "кг*см"
		' Bond Rbond = eta1*eta2*Rbt: eta1 = 1.5 for smooth bars, 2.0 for cold-deformed, 2.5 for
		' hot-rolled ribbed; eta2 = 0.9 above 32 mm.
		e1 = 2.5
		' The grade is recognised from substrings of balka.Combo2's text, and Option Compare Text
		' makes the match ignore case. Any other text keeps 2.5.
		If InStr(balka.Combo2.Text, "(A-I)") > 0 Or InStr(balka.Combo2.Text, "(A240)") > 0 Then e1 = 1.5
		If InStr(balka.Combo2.Text, "(B500)") > 0 Then e1 = 2
		' ds is in cm here, so 3.2 means 32 mm.
		If ds > 3.2 Then e1 = e1 * 0.9
		' Example: Rs 3550, ds 1.6, eta 2.5 and Rbt 10.5 give 5680/105 = 54.1 cm.
		l0an = rs * ds / (4 * e1 * rbt)
		lan = l0an
		' lan ends as the largest of l0an, 15ds and 20 cm. With ds 1.2 and l0an 10, 15ds is 18 and
		' the 20 cm floor wins.
		If lan < 15 * ds Then lan = 15 * ds
		If lan < 20 Then lan = 20
		ns = rs * asum
		' Bars anchored over a length shorter than lan carry that share of Rs*As: ls 30 against
		' lan 54.1 keeps about 0.55 of it.
		If ls < lan Then ns = ns * ls / lan
		' The lever arm zs of the bars is taken as 0.9*h0.
		ms = ns * 0.9 * h0
		qsw = rsw * asw / sw
		msw = 0.5 * qsw * c ^ 2
		' Both sides are Doubles, so a zero Ms+Msw yields infinity or NaN rather than an
		' exception.
		k = m / (ms + msw)
		Text8(1).Text = VB6.Format(k, "0.00")
		' Text8(1) gets one colour up to 0.9, another above 0.9 up to 1, and a third above 1.
		If k <= 0.9 Then
			Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		ElseIf k <= 1 Then
			Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
		Else
			Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		End If
		' The ratio is always shown; the written report is built only when Check4 is ticked.
		If Check4.CheckState <> System.Windows.Forms.CheckState.Checked Then Exit Sub
		nl = vbCrLf
		' The empty lines after "Схема:" are where ere1 pastes the scheme picture.
		r = "Исходные данные:" & nl & "Схема:" & nl & nl & nl
		r = r & "Реакция Q = " & VB6.Format(qq, "0.0") & "кг" & nl
		r = r & "Распределенная нагрузка q1+q2 = " & VB6.Format(q, "0.0##") & "кг/см" & nl
		r = r & "Сосредоточенная сила P = " & VB6.Format(p, "0.0") & "кг на расстоянии X = " & VB6.Format(x, "0.0#") & "см" & nl
		r = r & "X1 = " & VB6.Format(x1, "0.0#") & "см, C = " & VB6.Format(c, "0.0#") & "см" & nl
		r = r & "h0 = " & VB6.Format(h0, "0.0#") & "см, ls = " & VB6.Format(ls, "0.0#") & "см" & nl
		r = r & "Материал: " & nl
		r = r & "Расчетное сопротивление стали Rs = " & balka.Combo2.Text & "кг/см2" & nl
		r = r & "Нижние стержни - " & VB6.Format(Val(Text1.Text), "0") & "шт. d" & Combo1.Text & nl
		r = r & "Расчетное сопротивление арматуры Rsw = " & balka.Combo4.Text & "кг/см2" & nl
		r = r & "В сечении стержней - " & VB6.Format(Val(Text5.Text), "0") & "шт. d=" & Combo3.Text & "мм" & nl
		r = r & "Шаг хомутов Sw = " & VB6.Format(sw, "0.0#") & "см" & nl
		r = r & "Rbt = " & balka.Text1(6).Text & "кг/см2" & nl & nl
		r = r & "<< Расчет по наклонному сечению на действие момента >>" & nl & nl
		' redss later finds the square brackets, the << >> heading and the verdict sentences again
		' to colour them, so their wording must stay in step with its lists.
		r = r & "[Расчет железобетонного сечения согласно требований СП63.13330.2012 п.8.1.35]" & nl & nl
		r = r & "Момент относительно конца наклонного сечения (X1+C = " & VB6.Format(a, "0.0#") & "см от опоры):" & nl & sp & nl
		r = r & "Площадь продольной арматуры As = " & VB6.Format(asum, "0.0##") & "см2" & nl
		r = r & "Базовая длина анкеровки (п.10.3.24) l0,an = Rs*ds/(4*η1*η2*Rbt) = " & VB6.Format(l0an, "0.0#") & "см" & nl
		r = r & "Длина анкеровки (п.10.3.25) lan = " & VB6.Format(lan, "0.0#") & "см (не менее 15*ds и 20см)" & nl
		If ls < lan Then
			r = r & "ls < lan: Ns = Rs*As*ls/lan = " & VB6.Format(ns, "0.0") & "кг" & nl
		Else
			r = r & "ls >= lan: Ns = Rs*As = " & VB6.Format(ns, "0.0") & "кг" & nl
		End If
		r = r & "Ms = Ns*zs = Ns*0.9*h0 = " & VB6.Format(ms, "0.0") & "кг*см" & nl
		r = r & "Площадь сечения хомутов Аsw = " & VB6.Format(asw, "0.000") & "см2" & nl
		r = r & "Интенсивность хомутов (формула 8.59) qsw = Rsw*Asw/Sw = " & VB6.Format(qsw, "0.00") & "кг/см" & nl
		r = r & "Msw = 0.5*qsw*C^2 = " & VB6.Format(msw, "0.0") & "кг*см" & nl
		If k <= 1 Then
			' "Прочность сечения обеспечена" turns black bold in redss, while the failing sentence
			' is on its red list.
			r = r & "M <= Ms+Msw = " & VB6.Format(ms + msw, "0.0") & "кг*см" & nl & "Проверка выполняется. Прочность сечения обеспечена" & nl
		Else
			r = r & "M > Ms+Msw = " & VB6.Format(ms + msw, "0.0") & "кг*см" & nl & "Проверка не выполняется. Прочность сечения не обеспечена" & nl
		End If
		r = r & "Коэффициент использования M/(Ms+Msw) = " & VB6.Format(k, "0.00") & nl
		' The whole report replaces Form3.R1's text before ere1 formats it.
		Form3.R1.Text = r
		ere1()
	End Sub
	''' <summary>
	''' Val, which every calculation here uses, reads only a point as the decimal separator and
	''' stops at a comma, so "1,5" would read as 1.
	''' </summary>
	Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
		Dim i As Short
		' Only the first comma is replaced here. Writing Text raises this event again, which
		' handles the next comma, so "1,5,2" becomes "1.5.2". Writing Text puts the caret at the
		' start; it goes back after the point, so typing "1,5" gives "1.5".
		ss = Text11.Text
		i = InStr(1, ss, ",")
		If i > 0 Then
			ss = VB.Left(ss, i - 1) & "." & VB.Right(ss, Len(ss) - i)
			Text11.Text = ss
			Text11.SelectionStart = i
		End If
	End Sub
	''' <summary>
	''' Same comma handling as for Text11. ss is not declared in this method.
	''' </summary>
	Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
		Dim i As Short
		ss = Text12.Text
		i = InStr(1, ss, ",")
		If i > 0 Then
			ss = VB.Left(ss, i - 1) & "." & VB.Right(ss, Len(ss) - i)
			Text12.Text = ss
			Text12.SelectionStart = i
		End If
	End Sub
	
	Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
		Dim i As Short
		ss = Text10.Text
		i = InStr(1, ss, ",")
		If i > 0 Then
			ss = VB.Left(ss, i - 1) & "." & VB.Right(ss, Len(ss) - i)
			Text10.Text = ss
			Text10.SelectionStart = i
		End If
	End Sub
	Private Sub Text13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
		Dim i As Short
		ss = Text13.Text
		i = InStr(1, ss, ",")
		If i > 0 Then
			ss = VB.Left(ss, i - 1) & "." & VB.Right(ss, Len(ss) - i)
			Text13.Text = ss
			Text13.SelectionStart = i
		End If
	End Sub
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		Dim i As Short
		ss = Text2.Text
		i = InStr(1, ss, ",")
		If i > 0 Then
			ss = VB.Left(ss, i - 1) & "." & VB.Right(ss, Len(ss) - i)
			Text2.Text = ss
			Text2.SelectionStart = i
		End If
	End Sub
	''' <summary>
	''' Colours the report in Form3.R1, all in bold: the listed failure messages red, "Прочность
	''' сечения обеспечена" black, bracketed text blue, text between "***" marks lime and &lt;&lt;
	''' &gt;&gt; headings in a further colour.
	''' </summary>
	Private Sub redss()
		
		Dim i As Short
		Dim ii As Integer
		Dim iii As Integer
		Dim d As Integer
		Dim ss As String
		
		' Each of the 28 messages is searched from position ii. After a hit, ii moves one past it
		' and the jump back to À finds the next occurrence, until InStr returns 0.
		For i = 1 To 28
			ii = 1
			
			
			If i = 1 Then ss = "Предельная работа сечения - Aм >= Ar"
			If i = 2 Then ss = "Значение 1-2*Аm < 0"
			If i = 3 Then ss = "Превышено предельно допустимое значение acrc,ult (прод)"
			If i = 4 Then ss = "(не удалось подобрать арматуру)"
			If i = 5 Then ss = "Не обеспечена прочность сечения M > M0 !"
			If i = 6 Then ss = "Прочность сечения не обеспечена"
			If i = 7 Then ss = "Прочность сечения при X<0 не обеспечена"
			If i = 8 Then ss = "Прочность сечения при X1<2*a' не обеспечена"
			If i = 9 Then ss = "Проверка не выполняется : Qh0>0.3*Rb*b*h0"
			If i = 10 Then ss = "Значение шага хомутов меньше заданного минимально допустимого"
			If i = 11 Then ss = "Заданное значение шага хомутов Sw > Swmax"
			If i = 12 Then ss = "Не удалось подобрать поперечную арматуру"
			If i = 13 Then ss = "Проверка не выполняется. Прочность сечения не обеспечена"
			If i = 14 Then ss = "Заданный шаг хомутов превышает максимально допустимый"
			If i = 15 Then ss = "Заданный шаг хомутов превышает значение 0.5*h0"
			If i = 16 Then ss = "Заданный шаг хомутов превышает значение 30см"
			If i = 17 Then ss = "Превышено предельно допустимое значение acrc,ult (непрод)"
			If i = 18 Then ss = "Условие не выполняется !"
			If i = 19 Then ss = "Заданный диаметр не проходит по расчету !"
			If i = 20 Then ss = "Заданный диаметр не проходит по проценту армирования !"
			If i = 21 Then ss = "N > Ncr - необходимо увеличить размеры сечения !"
			If i = 22 Then ss = "Условие не выполняется - прочность нормального сечения не обеспечена!"
			If i = 23 Then ss = "Проверка не выполняется : Qh0>0.3*Rb*b*h0*фn1"
			If i = 24 Then ss = "Заданный диаметр не проходит по расчету на трещинообразование !"
			If i = 25 Then ss = "Не удалось подобрать арматуру !"
			If i = 26 Then ss = "Превышено значение допустимого прогиба !"
			If i = 27 Then ss = "Расстояние в свету между стержнями меньше 30мм"
			If i = 28 Then ss = "Проверка не выполняется : Qh0>0.3*Rb*b*h0*фn"
À:
			' InStr follows Option Compare Text here, so case is ignored. d - 1 turns its 1-based
			' result into the 0-based SelectionStart.
			d = InStr(ii, Form3.R1.Text, ss)
			If d Then
				Form3.R1.SelectionStart = d - 1
				Form3.R1.SelectionLength = Len(ss)
				Form3.R1.SelectionColor = System.Drawing.Color.Red
				Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
				ii = d + 1
				GoTo À
			End If
			
Á:		Next 
		
		For i = 1 To 1
			ii = 1
			If i = 1 Then ss = "Прочность сечения обеспечена"
			
Â:			d = InStr(ii, Form3.R1.Text, ss)
			If d Then
				Form3.R1.SelectionStart = d - 1
				Form3.R1.SelectionLength = Len(ss)
				Form3.R1.SelectionColor = System.Drawing.Color.Black
				Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
				ii = d + 1
				GoTo Â
			End If
Ã:		Next 
		
		' ii jumps to the closing bracket and the loop step moves past it, so each [ ] pair is
		' coloured once, brackets included.
		For ii = 1 To Len(Form3.R1.Text)
			d = InStr(ii, Form3.R1.Text, "[")
			iii = InStr(d + 1, Form3.R1.Text, "]")
			If d = 0 Then Exit For
			Form3.R1.SelectionStart = d - 1
			Form3.R1.SelectionLength = iii - d + 1
			Form3.R1.SelectionColor = System.Drawing.Color.Blue
			Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
			ii = iii
		Next 
		
		For ii = 1 To Len(Form3.R1.Text)
			' Marks pair up in order: the first and second "***" bound one block, the third opens
			' the next, and iii - d + 3 covers both marks.
			d = InStr(ii, Form3.R1.Text, "***")
			iii = InStr(d + 1, Form3.R1.Text, "***")
			If d = 0 Then Exit For
			Form3.R1.SelectionStart = d - 1
			Form3.R1.SelectionLength = iii - d + 3
			Form3.R1.SelectionColor = System.Drawing.Color.Lime
			Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
			ii = iii
		Next 
		For ii = 1 To Len(Form3.R1.Text)
			' Everything from << to the next >> is coloured, both marks included.
			d = InStr(ii, Form3.R1.Text, "<<")
			iii = InStr(d + 1, Form3.R1.Text, ">>")
			If d = 0 Then Exit For
			Form3.R1.SelectionStart = d - 1
			Form3.R1.SelectionLength = iii - d + 2
			Form3.R1.SelectionColor = System.Drawing.ColorTranslator.FromOle(&HC000C0)
			Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
			ii = iii
		Next 
	End Sub
	''' <summary>
	''' Formats the report, pastes p2's picture into it and shows Form3.
	''' </summary>
	Private Sub ere1()
		redss()
234:
		' The clipboard is cleared before and after, so whatever it held earlier is lost.
		My.Computer.Clipboard.Clear()
		My.Computer.Clipboard.SetImage(p2.BackgroundImage())
		' A binary compare finds the label exactly. The offset puts the caret a few characters
		' past "Схема:", inside the blank lines written for the picture.
		Dim iii As Integer = InStr(1, Form3.R1.Text, "Схема:", CompareMethod.Binary)
		Form3.R1.SelectionStart = iii + 8 - 1
		Form3.R1.SelectionLength = 0
		' Message 770 goes to the report box while the picture is on the clipboard and the caret
		' sits in those lines.
		SendMessage(Form3.R1.Handle.ToInt32(), 770, 0, 0)
		My.Computer.Clipboard.Clear()
		
		Dim q As Short
		
656:
		q = 0
		Form3.Show()
		On Error GoTo 0
	End Sub
	''' <summary>
	''' Closing re-enables balka and hides this form. With Text14 empty the close is cancelled, so
	''' the form and its entries remain for the next opening.
	''' </summary>
	Private Sub formq_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		balka.Enabled = True
		Visible = False
		If Text14.Text = "" Then e.Cancel = True
	End Sub
End Class
End Namespace
