' Builds, formats and saves a reinforcement calculation report held in the rich text box R1 on
' Form3. cmmm appends the result lines for the chosen bar to R1 and Text5. It turns the bar-size
' index in the shared field ksvpl into a diameter and restores the index before it returns. redss
' then colours and bolds messages and marked spans in the text, and rntt or rntt1 saves it under a
' name picked from kcom, iarm_sva or kwall. The other routines reset or fill individual form
' fields.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
	''' <summary>
	''' Formats R1 in passes. Failure messages become red and bold, success messages bold, and spans
	''' in [ ], *** *** and &lt;&lt; &gt;&gt; get colours and bold. CompareMethod.Text makes the
	''' matching ignore case.
	''' </summary>
	Private Sub redss()
		Dim i As Short
		Dim ja, jj, jipi, k As Integer
		Dim wrrr As String
		For i = 1 To 28
			ja = 1
			If i = 1 Then wrrr = "Предельная работа сечения - Aм >= Ar"
			If i = 2 Then wrrr = "Значение 1-2*Аm < 0"
			If i = 3 Then wrrr = "Превышено предельно допустимое значение acrc,ult (прод)"
			If i = 4 Then wrrr = "(не удалось подобрать арматуру)"
			If i = 5 Then wrrr = "Не проходит по проценту армирования"
			If i = 6 Then wrrr = "Прочность сечения не обеспечена"
			If i = 7 Then wrrr = "Прочность сечения при X<0 не обеспечена"
			If i = 8 Then wrrr = "Прочность сечения при X1<2*a' не обеспечена"
			If i = 9 Then wrrr = "Проверка не выполняется : Qh0>0.3*Rb*b*h0"
			If i = 10 Then wrrr = "Значение шага хомутов меньше заданного минимально допустимого"
			If i = 11 Then wrrr = "Заданное значение шага хомутов Sw > Swmax"
			If i = 12 Then wrrr = "Не удалось подобрать поперечную арматуру"
			If i = 13 Then wrrr = "Проверка не выполняется. Прочность сечения не обеспечена"
			If i = 14 Then wrrr = "Заданный шаг хомутов превышает максимально допустимый"
			If i = 15 Then wrrr = "Заданный шаг хомутов превышает значение 0.5*h0"
			If i = 16 Then wrrr = "Заданный шаг хомутов превышает значение 30см"
			If i = 17 Then wrrr = "Превышено предельно допустимое значение acrc,ult (непрод)"
			If i = 18 Then wrrr = "Условие не выполняется !"
			If i = 19 Then wrrr = "Заданный диаметр не проходит по расчету !"
			If i = 20 Then wrrr = "Заданный диаметр не проходит по проценту армирования !"
			If i = 21 Then wrrr = "N > Ncr - необходимо увеличить размеры сечения !"
			If i = 22 Then wrrr = "Условие не выполняется - прочность нормального сечения не обеспечена!"
			If i = 23 Then wrrr = "Проверка не выполняется : Qh0>0.3*Rb*b*h0*фn1"
			If i = 24 Then wrrr = "Заданный диаметр не проходит по расчету на трещинообразование !"
			If i = 25 Then wrrr = "Не удалось подобрать арматуру !"
			If i = 26 Then wrrr = "Превышено значение допустимого прогиба !"
			If i = 27 Then wrrr = "Расстояние в свету между стержнями меньше 30мм"
			If i = 28 Then wrrr = "Проверка не выполняется : Qh0>0.3*Rb*b*h0*фn"
			Do
				' InStr is 1-based and returns 0 when there is no match, while SelectionStart is
				' 0-based, hence ja - 1. Restarting at ja + 1 reaches every occurrence.
				ja = VB.InStr(ja, Form3.R1.Text, wrrr, CompareMethod.Text)
                If ja <= 0 Then Exit Do
                    Form3.R1.SelectionStart = ja - 1
                    Form3.R1.SelectionLength = VB.Len(wrrr)
                    Form3.R1.SelectionColor = System.Drawing.Color.Red
                    Form3.R1.SelectionFont = Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont, True)
                    ja = ja + 1
			Loop
		Next 
		' The first phrase also occurs inside the second, so both passes bold that part with the
		' same result.
		For i = 1 To 2
			ja = 1
				If i = 1 Then wrrr = "Прочность сечения обеспечена"
				If i = 2 Then wrrr = "Проверка выполняется. Прочность сечения обеспечена"
				Do
					ja = VB.InStr(ja, Form3.R1.Text, wrrr, CompareMethod.Text)
					If ja <= 0 Then Exit Do
					Form3.R1.SelectionStart = ja - 1
					Form3.R1.SelectionLength = VB.Len(wrrr)
					Form3.R1.SelectionFont = Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont, True)
					ja = ja + 1
				Loop 
		Next 
		' Each pass finds an opening marker from jipi and then the closing marker after it.
		' Setting jipi = k makes the next search start at k + 1, past the span. Example: "[ab]" at
		' position 5 gives jj = 5, k = 8 and a length of 4, which covers both brackets.
		For jipi = 1 To Len(Form3.R1.Text)
			jj = InStr(jipi, Form3.R1.Text, "[", CompareMethod.Text)
			k = InStr(jj + 1, Form3.R1.Text, "]", CompareMethod.Text)
			' k is computed before this test, so with jj = 0 its result is simply discarded.
			If jj = 0 Then Exit For
			Form3.R1.SelectionStart = jj - 1
			Form3.R1.SelectionLength = k - jj + 1
            Form3.R1.SelectionColor = Color.Blue
			Form3.R1.SelectionFont = Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont, True)
			jipi = k
		Next 
		For jipi = 1 To Len(Form3.R1.Text)
			jj = InStr(jipi, Form3.R1.Text, "***", CompareMethod.Text)
			k = InStr(jj + 1, Form3.R1.Text, "***", CompareMethod.Text)
			If jj = 0 Then Exit For
			Form3.R1.SelectionStart = jj - 1
			' The extra 3 covers the closing ***. For example, jj = 10 and k = 20 select positions
			' 10 to 22.
			Form3.R1.SelectionLength = k - jj + 3
            Form3.R1.SelectionColor = System.Drawing.Color.Lime
            Form3.R1.SelectionFont = Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont, True)
            jipi = k
        Next
        For jipi = 1 To Len(Form3.R1.Text)
            jj = InStr(jipi, Form3.R1.Text, "<<", CompareMethod.Text)
            k = InStr(jj + 1, Form3.R1.Text, ">>", CompareMethod.Text)
            If jj = 0 Then Exit For
            Form3.R1.SelectionStart = jj - 1
            Form3.R1.SelectionLength = k - jj + 2
            Form3.R1.SelectionColor = System.Drawing.ColorTranslator.FromOle(&HC000C0)
            Form3.R1.SelectionFont = Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont, True)
            jipi = k
        Next
    End Sub
	''' <summary>
	''' Greys out the result boxes and sets them to "---". Refresh redraws each box at once, before
	''' the caller goes on.
	''' </summary>
	Private Sub dkd()
		Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text25.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text29.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
		Text8(0).Text = "---"
		Text8(1).Text = "---"
		Text8(2).Text = "---"
		Text8(3).Text = "---"
		Text8(4).Text = "---"
		Text23.Text = "---"
		Text24.Text = "---"
		Text25.Text = "---"
		Text29.Text = "---"
		Text8(0).Refresh()
		Text8(1).Refresh()
		Text8(2).Refresh()
		Text8(3).Refresh()
		Text8(4).Refresh()
		Text23.Refresh()
		Text24.Refresh()
		Text25.Refresh()
		Text29.Refresh()
	End Sub
	''' <summary>
	''' A non-negative kchr or kchs overwrites the box with Text1(20) or Text1(25) minus half the
	''' bar diameter, even when ergr set it to "-". The diameter comes from the area qd(index + 1)
	''' as sqrt(4A/pi). Example: A = 3.14159 gives diameter 2, so Text1(20) = 3 yields "2.0".
	''' </summary>
	Private Sub zas()
		If ergr.Checked Then
			Text1(30).BackColor = VB6.TranslateColor(&H8000000F)
			Text1(35).BackColor = VB6.TranslateColor(&H8000000F)
			Text1(30).ReadOnly = True
			Text1(35).ReadOnly = True
			Text1(35).Text = "-"
			Text1(30).Text = "-"
		End If
		If kchr >= 0 Then Text1(30).Text = VB6.Format(Val(Text1(20).Text) - Math.Sqrt(4 * qd(kchr + 1) / 3.14159265358979) / 2, "0.0#")
		If kchs >= 0 Then Text1(35).Text = VB6.Format(Val(Text1(25).Text) - Math.Sqrt(4 * qd(kchs + 1) / 3.14159265358979) / 2, "0.0#")
	End Sub
	''' <summary>
	''' Adds one "-" line to each of the three boxes.
	''' </summary>
	Private Sub ljk()
		Text3.Text = Text3.Text & "-" & VB.vbCrLf
		Text4.Text = Text4.Text & "-" & VB.vbCrLf
		Text6.Text = Text6.Text & "-" & VB.vbCrLf
	End Sub
    ''' <summary>
    ''' ksvpl1 holds the bar count. A value of 0 or a negative value each adds a failure message
    ''' further down.
    ''' </summary>
    Private Sub cmmm()
        Dim kv As Short

        ' Runs only when ks77 = 1 or kcom is 4 or 6.
        If ks77 <> 1 And kcom <> 4 And kcom <> 6 Then Exit Sub

        kv = ksvpl

        ' Maps indexes 0 to 15 to the diameters 6, 7, 8, 9, 10, 12, 14, 16, 18, 20, 22, 25, 28,
        ' 32, 36 and 40 mm. The chained Ifs never cascade, because every result is above 15.
        If ksvpl = 0 Then
            ksvpl = 6
        ElseIf ksvpl = 1 Then
            ksvpl = 7
        ElseIf ksvpl = 2 Then
            ksvpl = 8
        ElseIf ksvpl = 3 Then
            ksvpl = 9
        ElseIf ksvpl = 4 Then
            ksvpl = 10
        ElseIf ksvpl = 5 Then
            ksvpl = 12
        ElseIf ksvpl = 6 Then
            ksvpl = 14
        ElseIf ksvpl = 7 Then
            ksvpl = 16
        Else
            If ksvpl = 8 Then ksvpl = 18
            If ksvpl = 9 Then ksvpl = 20
            If ksvpl = 10 Then ksvpl = 22
            If ksvpl = 11 Then ksvpl = 25
            If ksvpl = 12 Then ksvpl = 28
            If ksvpl = 13 Then ksvpl = 32
            If ksvpl = 14 Then ksvpl = 36
            If ksvpl = 15 Then ksvpl = 40
        End If

        ' And binds tighter than Or, so this block runs whenever ksvpl1 is non-zero. Example:
        ' ksvpl1 = -4 at index 7 prints d = 16 mm, 4 bars and As = 4 * qd(8).
        If (kwall1 = 1 Or (kcom = 1 Or kcom = 2)) And ksvpl1 = 0 And Val(krst.Text) = 0 Or ksvpl1 <> 0 Then
            Form3.R1.Text = Form3.R1.Text & "Принимаем арматуру d = " & VB6.Format(ksvpl, "0") & "мм" & VB.vbCrLf
            qrdn = ksvpl / 10
            Form3.R1.Text = Form3.R1.Text & "Количество стержней " & VB6.Format(Math.Abs(ksvpl1), "0") & "шт." & VB.vbCrLf
            qrkn = ksvpl1
            Form3.R1.Text = Form3.R1.Text & "As,фак = " & VB6.Format(Math.Abs(ksvpl1) * qd(kv + 1), "0.0#") & "см2" & VB.vbCrLf
            ssvayaf = Str(Math.Abs(ksvpl1) * qd(kv + 1))
            isv_d = qrdn * 10
            isv_k = qrkn
        End If

        ' The printed count and area use krst, while qrkn and isv_k take ksvpl1, which is 0 here.
        If (kwall1 = 1 Or (kcom = 1 Or kcom = 2)) And ksvpl1 = 0 And Val(krst.Text) <> 0 Then
            Form3.R1.Text = Form3.R1.Text & "Принимаем арматуру d = " & VB6.Format(ksvpl, "0") & "мм" & VB.vbCrLf
            qrdn = ksvpl / 10
            Form3.R1.Text = Form3.R1.Text & "Количество стержней " & VB6.Format(Val(krst.Text), "0") & "шт." & VB.vbCrLf
            qrkn = ksvpl1
            Form3.R1.Text = Form3.R1.Text & "As,фак = " & VB6.Format(Val(krst.Text) * qd(kv + 1), "0.0#") & "см2" & VB.vbCrLf
            ssvayaf = Str(Val(krst.Text) * qd(kv + 1))
            isv_d = qrdn * 10
            isv_k = qrkn
        End If

        If (kwall1 = 2 Or kcom > 2) And ksvpl1 = 0 Then
            Form3.R1.Text = Form3.R1.Text & "Принимаем арматуру d = " & VB6.Format(ksvpl, "0") & "мм" & VB.vbCrLf
            qrdn = ksvpl / 10
            ' The count is (Text1(1) * 100 - 2 * qdsvzs) / shp * 10 + 1.01, truncated. The 0.01
            ' keeps an exact division from losing a bar to rounding. Example: 1, 2.5 and 200 give
            ' 4.75 + 1.01 = 5.76, so 5 bars. With kwall1 = 1 and kcom > 2, the first block can
            ' also run.
            Form3.R1.Text = Form3.R1.Text & "Количество стержней " & VB6.Format(Fix((Val(Text1(1).Text) * 100 - 2 * qdsvzs) / Val(shp.Text) * 10 + 1.01), "0") & "шт." & VB.vbCrLf
            qrkn = ksvpl1
            Form3.R1.Text = Form3.R1.Text & "As,фак = " & VB6.Format(Fix((Val(Text1(1).Text) * 100 - 2 * qdsvzs) / Val(shp.Text) * 10 + 1.01) * qd(kv + 1), "0.0#") & "см2" & VB.vbCrLf
            ssvayaf = Fix((Val(Text1(1).Text) * 100 - 2 * qdsvzs) / Val(shp.Text) * 10 + 1.01) * qd(kv + 1)
            isv_d = qrdn * 10
            isv_k = qrkn
        End If

        ' These texts are among the strings that redss colours red. kpaptr chooses the
        ' crack-formation wording.
        If ksvpl1 = 0 And kpaptr = 0 Then
            Form3.R1.Text = Form3.R1.Text & "Заданный диаметр не проходит по расчету !" & VB.vbCrLf
            Text5.Text = Text5.Text & "Заданный диаметр не проходит по расчету !" & VB.vbCrLf
        End If

        If ksvpl1 = 0 And kpaptr <> 0 Then
            Form3.R1.Text = Form3.R1.Text & "Заданный диаметр не проходит по расчету на трещинообразование !" & VB.vbCrLf
            Text5.Text = Text5.Text & "Заданный диаметр не проходит по расчету на трещинообразование !" & VB.vbCrLf
        End If

        If ksvpl1 < 0 Then
            Form3.R1.Text = Form3.R1.Text & "Заданный диаметр не проходит по проценту армирования !" & VB.vbCrLf
            Text5.Text = Text5.Text & "Заданный диаметр не проходит по проценту армирования !" & VB.vbCrLf
            ' The count was already printed as an absolute value, and from here on it stays
            ' positive.
            ksvpl1 = Math.Abs(ksvpl1)
        End If
        ksvpl = kv
    End Sub
    ''' <summary>
    ''' Converts the index in ksvpl to a diameter in place and, unlike cmmm, keeps the result.
    ''' Calling it twice maps again, for example 6 becomes 14.
    ''' </summary>
    Private Sub jnnj()
        If ksvpl = 0 Then
            ksvpl = 6
        ElseIf ksvpl = 1 Then
            ksvpl = 7
        ElseIf ksvpl = 2 Then
            ksvpl = 8
        ElseIf ksvpl = 3 Then
            ksvpl = 9
        ElseIf ksvpl = 4 Then
            ksvpl = 10
        ElseIf ksvpl = 5 Then
            ksvpl = 12
        ElseIf ksvpl = 6 Then
            ksvpl = 14
        Else
            If ksvpl = 7 Then ksvpl = 16
            If ksvpl = 8 Then ksvpl = 18
            If ksvpl = 9 Then ksvpl = 20
            If ksvpl = 10 Then ksvpl = 22
            If ksvpl = 11 Then ksvpl = 25
            If ksvpl = 12 Then ksvpl = 28
            If ksvpl = 13 Then ksvpl = 32
            If ksvpl = 14 Then ksvpl = 36
            If ksvpl = 15 Then ksvpl = 40
        End If
    End Sub

    ''' <summary>
    ''' With only a path, SaveFile writes RTF, so the formatting from redss is kept. shomedir is
    ''' joined without a separator. kcom = 0 saves only when iarm_sva is non-zero. A failed save
    ''' shows a message box instead of raising an error.
    ''' </summary>
    Private Sub rntt()
        On Error GoTo err22
        If kcom = 1 And iarm_sva = 0 Then Form3.R1.SaveFile(shomedir & "sysmx.rrr")
        If (kcom = 1 Or kcom = 0) And iarm_sva <> 0 Then Form3.R1.SaveFile(shomedir & "sysvamax.rrr")
        If kcom = 2 And iarm_sva = 0 Then Form3.R1.SaveFile(shomedir & "sysmy.rrr")
        If kcom = 2 And iarm_sva <> 0 Then Form3.R1.SaveFile(shomedir & "sysvamin.rrr")
        If kcom = 3 Then Form3.R1.SaveFile(shomedir & "sysmxvpl.rrr")
        If kcom = 4 Then Form3.R1.SaveFile(shomedir & "sysmxnpl.rrr")
        If kcom = 5 Then Form3.R1.SaveFile(shomedir & "sysmyvpl.rrr")
        If kcom = 6 Then Form3.R1.SaveFile(shomedir & "sysmynpl.rrr")
        Exit Sub
err22:
        MsgBox("Не могу сохранить расчет армирования !", MsgBoxStyle.Critical, "Расчет армирования " & ssoob)
        Exit Sub
    End Sub
    ''' <summary>
    ''' kwall values other than 1 to 5 save nothing.
    ''' </summary>
    Private Sub rntt1()
        On Error GoTo err222
        If kwall = 1 Then Form3.R1.SaveFile(shomedir & "sys$$$s1.rrr")
        If kwall = 2 Then Form3.R1.SaveFile(shomedir & "sys$$$s2.rrr")
        If kwall = 3 Then Form3.R1.SaveFile(shomedir & "sys$$$s3.rrr")
        If kwall = 4 Then Form3.R1.SaveFile(shomedir & "sys$$$s4.rrr")
        If kwall = 5 Then Form3.R1.SaveFile(shomedir & "sys$$$s5.rrr")
        Exit Sub
err222:
        MsgBox("Не могу сохранить расчет армирования !", MsgBoxStyle.Critical, "Расчет армирования " & ssoob)
    End Sub
End Class
End Namespace
