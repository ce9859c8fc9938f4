' Handles the balka form's menu and toolbar commands for a beam's reinforcement. Two handlers fill
' one output line per entry of the qd area table (entries 1 to 16): the step column in Text4, the
' count column in Text3 and, for the percentage calculation, the achieved percent in Text6. Text5
' receives a heading for each calculation. Both handlers set rows to zero when the step falls
' below a minimum that depends on the row. The step dialogs read from an InputBox, or from siredd
' when iredd is nonzero, and then call stat and zapoma. The Tb4 handlers switch which load input
' boxes and which Image4 picture are shown, and the menu handler records the choice in item 1's
' ImageIndex for the button handler to read.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Gets new text and a tooltip from the percentage calculation.
	''' </summary>
	Public WithEvents Label11 As System.Windows.Forms.Label
	''' <summary>
	''' Supplies the Image4 picture; the toolbar handlers pick entries 8 to 11.
	''' </summary>
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	''' <summary>
	''' Menu item array; rt1_Click treats indices 0 to 4 as one exclusive group.
	''' </summary>
	Public WithEvents rt1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray

	''' <summary>
	''' Takes a chosen bar index and step and, for every qd entry, works out the step (and
	''' optionally the bar count) that gives the same reinforcement per unit width. It reads upper
	''' or lower inputs according to Text2's back color.
	''' </summary>
	Public Sub rhyh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rhyh.Click
		
        ' расчет аэрмирования
		
		Dim Kr, k4, kk As Short
		Dim shr As Double
		Dim prp, pr As Double
		Dim c As Short
		
		' When Text2 is gray, Command3's handler runs first; the mode checks below read Text2's
		' color again after it.
		If ColorTranslator.ToOle(Text2.BackColor) = &HC0C0C0 Then
			Command3_Click(Command3, New System.EventArgs())
		End If
		
        'поиск нижней арматуры на верхней полке
        If errtg.Checked = False Then
            ' c only holds the button pressed; the calculation needs errtg checked.
            c = MsgBox("Для расчета эквивалентного армирования необходимо выбрать режим проверки продольного армирования, указать диаметр арматуры (верхней или нижней) и задать для нее шаг. В результате расчета для других диаметров арматуры будет подобран требуемый шаг.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Расчет эквивалентного армирования")
            GoTo metka
        End If

        ' Color FFC0C0 selects the upper inputs: step shp1, count ksst and index kchs. An index of
        ' -1 means no bar is chosen, the state rtee_Click leaves behind.
        If ColorTranslator.ToOle(Text2.BackColor) = &HFFC0C0 Then
            If kchs = -1 Then
                c = MsgBox("Укажите диаметр арматуры и шаг !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Расчет эквивалентного армирования")
                GoTo metka
            End If
			k4 = kchs
			shr = Val(shp1.Text)
			Kr = Val(ksst.Text)
		End If
		
        'поиск верхней арматуры на нижней полке
        If ColorTranslator.ToOle(Text2.BackColor) = &HC0C0FF Then
            If kchr = -1 Then
                c = MsgBox("Укажите диаметр арматуры и шаг !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Расчет эквивалентного армирования")
                GoTo metka
            End If
			
			' Color C0C0FF selects the lower step shp, count krst and index kchr; with neither
			' color shr stays 0 and the next check stops.
			shr = Val(shp.Text)
			k4 = kchr
			Kr = Val(krst.Text)
		End If
		
		' Prevents division by zero when prp is computed.
		If shr = 0 Then
			c = MsgBox("Укажите диаметр арматуры и шаг !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Расчет эквивалентного армирования")
			GoTo metka
		End If
		
        Text3.Text = ""
        Text4.Text = ""
        Text6.Text = ""
		
		' Selection indices start at 0 while qd starts at 1, hence k4 + 1. Example: qd 3.14 with
		' step 200 gives prp 0.0157, printed as 15.7.
		prp = qd(k4 + 1) / shr
		pr = qd(k4 + 1) * Kr
		' kk keeps the entered count so the selected diameter's row reports it unchanged.
		kk = Kr
		Text5.BackColor = ColorTranslator.FromOle(&HE0E0E0)
        Text5.Text = ""
		Text5.Text = "Расчет эквивалентного армирования :" & vbCrLf & vbCrLf
    sys9 = sys8
    Text5.Text = Text5.Text & "Интенсивность армирования, см2/м - " & VB6.Format(prp * 1000, "0.0##") & vbCrLf
		
    ' OkCancel (1) plus AbortRetryIgnore (2) give style 3, YesNoCancel, so c is 6 for Yes, 7 for
    ' No and 2 for Cancel. Cancel stops, No keeps the plain equal-intensity step, and Yes derives
    ' the step from a bar count and the section width.
    c = MsgBox("Выполнить расчет для заданной ширины сечения ?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Расчет эквивалентного армирования")
    If c = 2 Then
      GoTo metka
    End If
		Dim k7, k6, k5 As Short
    For k7 = 1 To 16
        ' Equal-intensity step qd(k7)/prp; assigning to Short rounds, so 1.13 / 0.0157 = 71.97 is
        ' stored as 72.
        k5 = qd(k7) / prp
        If c = 7 Then
            GoTo m5
        End If
        ' Adding 0.5 before formatting to whole numbers rounds up, so pr/qd = 2.3 gives 3; a count
        ' of zero is raised to one.
        Kr = Val(VB6.Format(pr / qd(k7) + 0.5, "0"))
        If Kr = 0 Then
            Kr = 1
        End If
        If k7 = k4 + 1 Then
            Kr = kk
        End If
        ' With several bars the clear width (1000·Text1(1) minus twice Text1(25) or Text1(20)) is
        ' split into Kr-1 gaps. Example: 1, 3 and Kr 5 give (1000-60)/4 + 0.01, stored as 235.
        If ColorTranslator.ToOle(Text2.BackColor) = &HFFC0C0 And Kr > 1 Then k5 = (1000 * Val(Text1(1).Text) - 20 * Val(Text1(25).Text)) / (Kr - 1) + 0.01
        If ColorTranslator.ToOle(Text2.BackColor) = &HC0C0FF And Kr > 1 Then k5 = (1000 * Val(Text1(1).Text) - 20 * Val(Text1(20).Text)) / (Kr - 1) + 0.01
        If Kr = 1 Then
            k5 = 1000 * Val(Text1(1).Text)
        End If
m5: 
        ' Each row has its own minimum step, rising from 12 for row 1 to 80 for row 16; a row
        ' below it gets zero in both columns. rtee_Click uses the same table.
        If k7 = 1 And k5 < 12 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 2 And k5 < 14 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 3 And k5 < 16 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 4 And k5 < 18 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 5 And k5 < 20 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 6 And k5 < 24 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 7 And k5 < 28 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 8 And k5 < 32 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 9 And k5 < 36 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 10 And k5 < 40 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 11 And k5 < 44 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 12 And k5 < 50 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 13 And k5 < 56 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 14 And k5 < 64 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 15 And k5 < 72 Then
            k5 = 0 : Kr = 0
        End If
        If k7 = 16 And k5 < 80 Then
            k5 = 0 : Kr = 0
        End If
		Dim ch As String
		ch = ""
        ' A zeroed row writes count 0 to Text3 even under No; otherwise No skips the count column
        ' and only the step goes to Text4.
        If k5 = 0 And Kr = 0 Then GoTo m6
        If c = 7 Then GoTo m7
m6: 
        sys9 = sys8
        Text3.Text = Text3.Text & Str(Kr) & vbCrLf
m7: 
        Text4.Text = Text4.Text & Str(k5) & vbCrLf
    Next k7
metka: 
	End Sub
	
    ''' <summary>
    ''' rsh and rgh act as two exclusive options.
    ''' </summary>
    Public Sub rsh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rsh.Click
        rsh.Checked = True
        rgh.Checked = False
    sys9 = sys8
  End Sub
	
    Public Sub rszo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rszo.Click
    sys9 = sys8
    If rszo.Checked = True Then rszo.Checked = False Else rszo.Checked = True
  End Sub
	
	''' <summary>
	''' Index tells which array item raised the event; the others among 0 to 4 are cleared, so
	''' clicking a checked item leaves it checked.
	''' </summary>
	Public Sub rt1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rt1.Click
		Dim Index As Short = rt1.GetIndex(eventSender)
		Dim k As Short
		
		For k = 0 To 4
			If k <> Index Then rt1(k).Checked = False
		Next k
    sys9 = sys8
    rt1(Index).Checked = True
  End Sub
	
    ''' <summary>
    ''' From the percentage in pra and the section size, fills count, step and achieved percent for
    ''' each qd entry. Because it clears the bar selection, rhyh_Click asks for a diameter again
    ''' until one is chosen.
    ''' </summary>
    Public Sub rtee_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtee.Click

        ' расчет по проценту арм
        If Val(pra.Text) = 0 Then
            MsgBox("Задайте процент армирования !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Расчет по проценту армирования")
            GoTo metka
        End If
        Dim k4 As Short
        For k4 = 0 To 15
            Option3(k4).Checked = False
        Next k4
        kchs = -1
        kchr = -1
        Command3_Click(Command3, New System.EventArgs())
        Command5_Click(Command5, New System.EventArgs())
        Text3.Text = ""
        Text4.Text = ""
        Text6.Text = ""
        Label11.Text = " % армир"
        ToolTip1.SetToolTip(Label11, "Процент армирования не менее 0.1% !")
        ' qb and qh are width and height times 100; n1 is their product times pra/100, e.g. 0.5, 1
        ' and 0.1 give 50·100·0.1/100 = 5.
        qb = Val(Text1(1).Text) * 100
        qh = Val(Text1(0).Text) * 100
        Dim n1 As Double
        n1 = Val(Text1(0).Text) * 100 * Val(Text1(1).Text) * 100 * Val(pra.Text) / 100

        Text5.BackColor = ColorTranslator.FromOle(&HE0E0E0)
        Text5.Text = ""
        Text5.Text = "Расчет по проценту армирования :" & vbCrLf & vbCrLf
        sys9 = sys8
        Text5.Text = Text5.Text & "Площадь сечения, см2 - " & VB6.Format(Val(Text1(0).Text) * 100 * Val(Text1(1).Text) * 100, "0.00") & vbCrLf
        Text5.Text = Text5.Text & "Процент армирования  - " & VB6.Format(Val(pra.Text), "0.000") & vbCrLf
        Text5.Text = Text5.Text & "Требуемая площадь армирования, см2 - " & VB6.Format(n1, "0.00") & vbCrLf

        Dim k3, k6, k5 As Short
        Dim p2 As Double
        For k6 = 1 To 16
            ' Step 0 means free: the count is one more than the whole bars needed, and the step
            ' splits ten times the clear width over Fix(n1/qd) gaps. Example: n1 5, qd 0.785 and
            ' cover 3 give 6 gaps, 7 bars and Int(10·94/6) = 156. The k5 > 1 test avoids dividing
            ' by zero gaps.
            If Val(shp.Text) = 0 Then
                k5 = CShort(Str(Fix(n1 / qd(k6)) + 1))
                If k5 > 1 Then k3 = Int(10 * (qb - 2 * Val(Text1(20).Text)) / Fix(n1 / qd(k6)))
                If k5 <= 1 Then k3 = CShort(qb * 10)

            Else
                ' With a fixed step the count is how many bars fit the clear width; if their total
                ' area stays below n1 the count becomes 0, and k3 is the entered step truncated.
                p2 = Val(shp.Text) / 10
                k5 = Fix((qb - 2 * Val(Text1(20).Text)) / p2 + 1)
                If k5 * qd(k6) < n1 Then k5 = 0
                k3 = Fix(p2 * 10)
            End If
            If k6 = 1 And k3 < 12 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 2 And k3 < 14 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 3 And k3 < 16 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 4 And k3 < 18 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 5 And k3 < 20 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 6 And k3 < 24 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 7 And k3 < 28 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 8 And k3 < 32 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 9 And k3 < 36 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 10 And k3 < 40 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 11 And k3 < 44 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 12 And k3 < 50 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 13 And k3 < 56 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 14 And k3 < 64 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 15 And k3 < 72 Then
                k3 = 0 : k5 = 0
            End If
            If k6 = 16 And k3 < 80 Then
                k3 = 0 : k5 = 0
            End If
            Dim ch, ch1 As String
            ch = ""
            ' A zeroed row prints 0.000 percent and zeros in Text3 and Text4.
            If k3 = 0 And k5 = 0 Then
                Text6.Text = Text6.Text & VB6.Format(0, " 0.000") & vbCrLf
                GoTo m2
            End If
            p2 = 0
            ' Achieved percent is k5·qd/(qb·qh)·100; if it is below the requested pra, Text4 shows
            ' "%" instead of the step.
            Text6.Text = Text6.Text & VB6.Format(k5 * qd(k6) / qb / qh * 100, " 0.000") & vbCrLf
            ch1 = pra.Text
            If Val(ch1) <> 0 And k5 <> 0 And k5 * qd(k6) / qb / qh * 100 < Val(ch1) Then
                ch = "%"
            Else
                ch = ""
            End If
m2: 
            Text3.Text = Text3.Text & Str(k5) & vbCrLf
            sys9 = sys8
            If ch = "" Then Text4.Text = Text4.Text & Str(k3) & vbCrLf
            If ch <> "" Then Text4.Text = Text4.Text & "%" & vbCrLf
        Next k6
metka: 
    End Sub
	
    Private Sub ScriptControl1_Error()
    End Sub
	
    ''' <summary>
    ''' Sets the stirrup step; any nonzero iredd takes the value from siredd instead of asking.
    ''' </summary>
    Public Sub shh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shh.Click
        sys9 = sys8
        Dim st4 As String
        Dim buf1 As Short
        If iredd = 0 Then
            st4 = InputBox("Введите значение шага, мм", "Шаг хомутов")
        Else
            st4 = siredd
        End If
        If st4 = "" Then Exit Sub
        ' Val reads only a dot as the decimal separator, so the first comma is replaced: "150,5"
        ' becomes "150.5".
        buf1 = InStr(1, st4, ",", CompareMethod.Text)
        If buf1 > 0 Then
            st4 = VB.Left(st4, buf1 - 1) + "." + VB.Right(st4, Len(st4) - buf1)
        End If
        ' The absolute value is truncated to tens: 157 shows as 150, and Text1(12) receives 15.
        shh.Text = VB6.Format(Fix(Math.Abs(Val(st4)) / 10) * 10, "0") & " - Шаг хомутов, мм (0-произвольно)"
        Text1(12).Text = VB6.Format(Fix(Math.Abs(Val(st4)) / 10), "0")
        stat()
        ' zapoma runs only for interactive input.
        If iredd = 0 Then zapoma()
    End Sub

    ''' <summary>
    ''' The largest number of stirrup legs that the stirrup selection tries (pop); it must be given
    ''' when the longitudinal calculation is off (proverka).
    ''' </summary>
    Public Sub kst4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kst4.Click
        Dim st4 As String
        st4 = InputBox("Введите максимальное количество стержней", "Количество поперечных стержней")
        ' An empty answer (for example Cancel) leaves the label unchanged; the value is taken as a
        ' positive whole number.
        If st4 = "" Then Exit Sub
        sys9 = sys8
        kst4.Text = VB6.Format(Fix(Math.Abs(Val(st4))), "0") & " - Максимальное количество стержней (при подборе)"
    End Sub

    ''' <summary>
    ''' Sets the lower bar step and derives the lower bar count into krst.
    ''' </summary>
    Public Sub shp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shp.Click
        Dim buf1 As Short
        Dim b As Single
        Dim st4 As String
        If iredd = 0 Then
            st4 = InputBox("Введите значение шага, мм", "Шаг продольной нижней")
        Else
            st4 = siredd
        End If
        If st4 = "" Then Exit Sub
        buf1 = InStr(1, st4, ",", CompareMethod.Text)
        If buf1 > 0 Then
            st4 = VB.Left(st4, buf1 - 1) + "." + VB.Right(st4, Len(st4) - buf1)
        End If

        sys9 = sys8
        shp.Text = VB6.Format(Val(st4), "0") & " - Шаг нижней арматуры,мм (0-произвольно)"
        ' Step 0 means free: the count is reset to 0 and its calculation skipped, but stat still
        ' runs.
        If Val(st4) = 0 Then
            krst.Text = "0 - Количество нижних стержней (0-произвольно)"
            GoTo m2
        End If
        ' Width is Text1(1)·100 when that toolbar button is checked; otherwise dvut() must run
        ' first to fill jb.
        If _Toolbar4_Button1.Checked = True Then b = Val(Text1(1).Text) * 100 Else dvut() : b = jb
        ' Count = Fix((b - 2·cover)/step·10 + 1.01): b 100, cover 3 and step 200 give 4.7 + 1.01,
        ' so 5. With iredd 1 the count text is copied from siredd1 and zapoma is skipped.
        If iredd <> 1 Then krst.Text = VB6.Format(Fix((b - 2 * Val(Text1(20).Text)) / Val(st4) * 10 + 1.01), "0") & " - Количество нижних стержней (0-произвольно)"
        If iredd = 1 Then krst.Text = siredd1
m2: 
        stat()
        If iredd <> 1 Then zapoma()
    End Sub

    ''' <summary>
    ''' Same as shp_Click for the upper bars, using cover Text1(25), width jb_ and count ksst.
    ''' </summary>
    Public Sub shp1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shp1.Click
        Dim buf1 As Short
        Dim b As Single
        Dim st4 As String
        If iredd = 0 Then
            st4 = InputBox("Введите значение шага, мм", "Шаг продольной верхней")
        Else
            st4 = siredd
        End If
        If st4 = "" Then Exit Sub
        buf1 = InStr(1, st4, ",", CompareMethod.Text)
        If buf1 > 0 Then
            st4 = VB.Left(st4, buf1 - 1) + "." + VB.Right(st4, Len(st4) - buf1)
        End If

        sys9 = sys8
        shp1.Text = VB6.Format(Val(st4), "0") & " - Шаг верхней арматуры,мм (0-произвольно)"
        If Val(st4) = 0 Then
            ksst.Text = "0 - Количество верхних стержней (0-произвольно)"
            GoTo m1
        End If
        If _Toolbar4_Button1.Checked = True Then b = Val(Text1(1).Text) * 100 Else dvut() : b = jb_
        If iredd <> 1 Then ksst.Text = VB6.Format(Fix((b - 2 * Val(Text1(25).Text)) / Val(st4) * 10 + 1.01), "0") & " - Количество верхних стержней (0-произвольно)"
        If iredd = 1 Then ksst.Text = siredd1
m1: 
        stat()
        If iredd <> 1 Then zapoma()
    End Sub
	
	Private Sub Slider1_Click()
		
	End Sub
	
    Public Sub t319_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t319.Click
        If t319.Checked Then t319.Checked = False Else t319.Checked = True
  End Sub

  ''' <summary>
  ''' The clicked button's position picks which load boxes and which Image4 picture show. Position 1
  ''' depends on its ImageIndex (8 or 11), which the menu handler sets; other positions or indices
  ''' change nothing.
  ''' </summary>
  Private Sub Tb4_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Tb4_Button1.Click, _Tb4_Button2.Click, _Tb4_Button3.Click, _Tb4_Button4.Click
    Dim button1 As System.Windows.Forms.ToolStripItem = eventSender

    If button1.Owner.Items.IndexOf(button1) = 1 And Tb4.Items(button1.Owner.Items.IndexOf(button1)).ImageIndex = 8 Then
      Text10.Visible = True
      Text100.Visible = True
      Text14.Visible = False
      Text16.Visible = False
      Text140.Visible = False
      Text160.Visible = False
      Text1(3).Visible = False
      Text1(7).Visible = False
      Image4.Image = ImageList1.Images(8)
    End If
    If button1.Owner.Items.IndexOf(button1) = 3 Then
      Text10.Visible = False
      Text14.Visible = True
      Text16.Visible = False
      Text100.Visible = False
      Text140.Visible = True
      Text160.Visible = False
      Text1(3).Visible = False
      Text1(7).Visible = False
      Image4.Image = ImageList1.Images(9)
    End If

    If button1.Owner.Items.IndexOf(button1) = 4 Then
      Text10.Visible = False
      Text14.Visible = False
      Text16.Visible = True
      Text100.Visible = False
      Text140.Visible = False
      Text160.Visible = True
      Text1(3).Visible = False
      Text1(7).Visible = False
      Image4.Image = ImageList1.Images(10)
    End If
    If button1.Owner.Items.IndexOf(button1) = 1 And Tb4.Items(button1.Owner.Items.IndexOf(button1)).ImageIndex = 11 Then

      Text1(3).Visible = True
      Text1(7).Visible = True
      Text10.Visible = False
      Text14.Visible = False
      Text16.Visible = False
      Text100.Visible = False
      Text140.Visible = False
      Text160.Visible = False
      Image4.Image = ImageList1.Images(11)

    End If

  End Sub
  ''' <summary>
  ''' Switches from item 3 to item 4, moving Text14 and Text140 into Text16 and Text160 so the
  ''' entries survive. iris1uu is 1 only while zapomq runs; iris1uu1 = 1 skips the redraw calls, and
  ''' rism runs only when ikons is 0.
  ''' </summary>
  Private Sub tb4_mn3()
    iris1uu = 1
    Tb4.Items(3).Visible = False
    Tb4.Items(4).Visible = True
    Text10.Visible = False
    Text14.Visible = False
    Text16.Visible = True
    Text16.Text = Text14.Text
    Text14.Text = ""
    Text100.Visible = False
    Text140.Visible = False
    Text160.Visible = True
    Text160.Text = Text140.Text
    Text140.Text = ""
    Image4.Image = ImageList1.Images(10)
    Text1(3).Visible = False
    Text1(7).Visible = False
    zapomq()
    iris1uu = 0

    If iris1uu1 = 1 Then GoTo metka

    m_obn()
    ris1()
    risq()
    ch3jk()
    If ikons = 0 Then rism()
metka: 
  End Sub
  ''' <summary>
  ''' tbmen 1 forces the tb4_mn3 path and tbmen 3 the uniform path, whatever item was clicked.
  ''' </summary>
  Private Sub Tb4_ButtonMenuClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Tb4_Button1_ButtonMenu1.Click, _Tb4_Button1_ButtonMenu2.Click, _Tb4_Button3_ButtonMenu1.Click, _Tb4_Button4_ButtonMenu1.Click
    Dim menu1 As System.Windows.Forms.ToolStripItem = eventSender

    If tbmen = 1 Then GoTo metka1
    If tbmen = 3 Then GoTo metka2
    ' Exit Sub is needed because tb4_mn3 makes item 4 visible, so the next check would otherwise
    ' switch straight back through tb4_mn4.
    If Tb4.Items(3).Visible = True And menu1.Text = "изменить" Then
metka1: 
      tb4_mn3()
      Exit Sub
    End If
    If Tb4.Items(4).Visible = True And menu1.Text = "изменить" Then
      tb4_mn4()
    End If
    ' Setting item 1's ImageIndex to 11 makes later clicks on that button restore the same
    ' triangular layout.
    If menu1.Text = "треугольная" Then

      Text1(3).Visible = True
      Text1(7).Visible = True
      Text10.Visible = False
      Text14.Visible = False
      Text16.Visible = False
      Text100.Visible = False
      Text140.Visible = False
      Text160.Visible = False
      Image4.Image = ImageList1.Images(11)
      Tb4.Items(1).ImageIndex = 11

      Exit Sub
    End If



    If menu1.Text = "равномерная" Then

metka2: 
      tb4_mn1()

    End If

  End Sub
  ''' <summary>
  ''' Reverse of tb4_mn3: moves the values back into Text14 and Text140, shows item 3 and then saves
  ''' and redraws the same way.
  ''' </summary>
  Private Sub tb4_mn4()
    iris1uu = 1
    Tb4.Items(4).Visible = False
    Tb4.Items(3).Visible = True
    Text14.Text = Text16.Text
    Text16.Text = ""
    Text10.Visible = False
    Text14.Visible = True
    Text16.Visible = False
    Text140.Text = Text160.Text
    Text160.Text = ""
    Text100.Visible = False
    Text140.Visible = True
    Text160.Visible = False
    Image4.Image = ImageList1.Images(9)
    Text1(3).Visible = False
    Text1(7).Visible = False
    zapomq()
    iris1uu = 0

    If iris1uu1 = 1 Then GoTo metka

    m_obn()
    ris1()
    risq()
    ch3jk()
    If ikons = 0 Then rism()
metka: 
  End Sub
  ''' <summary>
  ''' Uniform layout; it stores ImageIndex 8 for Tb4_ButtonClick but, unlike tb4_mn3 and tb4_mn4,
  ''' calls neither zapomq nor any redraw.
  ''' </summary>
  Private Sub tb4_mn1()
    Text1(3).Visible = False
    Text1(7).Visible = False
    Text10.Visible = True
    Text14.Visible = False
    Text16.Visible = False
    Text100.Visible = True
    Text140.Visible = False
    Text160.Visible = False
    Image4.Image = ImageList1.Images(8)
    Tb4.Items(1).ImageIndex = 8
  End Sub
End Class
End Namespace
