' Code behind a form's menu items and check boxes. Items a6, a8, a10 and a12 act as one exclusive
' group: each writes its own value times Text1(21) into Text1(14) and clears the other three. Most
' handlers also copy sys8 into sys9. Check-box handlers redraw by calling ris1, risq, rist and
' ch3jk in that order, then rism only when ikons is 0. dddlll blanks a set of result boxes, and
' checkkk raises the ichhkkk flag when no load input is given.
Option Strict Off
Option Explicit On
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

    Public WithEvents _Toolbar4_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents Text25 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents MS6 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents MS5 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents MS1 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Option7 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Text8 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	
	
	Sub a10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a10.Click
		' Val reads the leading number with a period as decimal separator, and non-numeric text
		' gives 0. For example, "1.2" times "250" shows "300.000".
		Text1(14).Text = VB6.Format(Val(a10.Text) * Val(Text1(21).Text), "0.000")
		
		a10.Checked = True
		
		sys9 = sys8
		
		' Unchecking the other three items keeps exactly one item of the group checked; a6_Click,
		' a8_Click and a12_Click follow the same pattern.
		a6.Checked = False
		a8.Checked = False
		a12.Checked = False
	End Sub
	
	Sub a12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a12.Click
		Text1(14).Text = VB6.Format(Val(a12.Text) * Val(Text1(21).Text), "0.000")
		
		a12.Checked = True
		
		sys9 = sys8
		
		a6.Checked = False
		a8.Checked = False
		a10.Checked = False
	End Sub
	
	Sub a6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a6.Click
		Text1(14).Text = VB6.Format(Val(a6.Text) * Val(Text1(21).Text), "0.000")
		a6.Checked = True
		
		a10.Checked = False
		
		sys9 = sys8
		
		a8.Checked = False
		a12.Checked = False
	End Sub
	
	Sub a8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a8.Click
		Text1(14).Text = VB6.Format(Val(a8.Text) * Val(Text1(21).Text), "0.000")
		a8.Checked = True
		
		a6.Checked = False
		
		sys9 = sys8
		
		a10.Checked = False
		a12.Checked = False
	End Sub
	
	Sub arz_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles arz.Click
		
		' The item is toggled by hand here. Both branches end at metk1, so sys9 is copied from
		' sys8 whether the item is turned on or off.
		If arz.Checked Then
			arz.Checked = False
			GoTo metk1
		Else
			arz.Checked = True
			' The www/qqq pair is forced only when arz is turned on, Text1(20) and Text1(25) hold
			' different values, www is off, and both ergr and dfr are on. The message tells the
			' user about the forced setting.
			If (Val(Text1(20).Text) <> Val(Text1(25).Text)) And Not www.Checked And ergr.Checked And dfr.Checked Then
				www.Checked = True
				qqq.Checked = False
                MsgBox("При зеркальном армировании и разных защитных слоях включена настройка 'Количество стержней неизменно при корректировке размеров сечения и значений защитных слоев'", MsgBoxStyle.Information, "Зеркальное армирование")
			End If
		End If
metk1: 
		sys9 = sys8
	End Sub
	
	Sub bgh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bgh.Click
		
		If bgh.Checked Then
			bgh.Checked = False
			' Turning the item off jumps past the copy, so sys9 is updated only when bgh is turned
			' on.
			GoTo gfrt
		Else
			bgh.Checked = True
		End If
		sys9 = sys8
		
gfrt: 
	End Sub
	
	Sub bzda_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bzda.Click
		bdan.Show()
	End Sub
	
	Private Sub Ch3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch3.CheckStateChanged
		' The redraw below runs only while IsInitializing is true; otherwise the handler returns
		' at once.
		If Not IsInitializing Then Exit Sub
		ris1()
		risq()
		ch3jk()
		If ikons = 0 Then rism()
	End Sub
	
	Private Sub Ch3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Ch3.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim I As Short
		' For each checked Option7 button with index 6 to 12, its CheckedChanged handler is
		' replayed so its effect is applied again after the mouse release.
		For I = 6 To 12
			If Option7(I).Checked = True And Option7(I).Checked = True Then
				Option7_CheckedChanged(Option7.Item(I), New System.EventArgs())
			End If
		Next I
	End Sub
	
	Private Sub Ch4_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Ch4.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim I As Short
		For I = 6 To 12
			If Option7(I).Checked = True And Option7(I).Checked = True Then
				Option7_CheckedChanged(Option7.Item(I), New System.EventArgs())
			End If
		Next I
	End Sub
	
	Private Sub Ch4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch4.CheckStateChanged
		If Not IsInitializing Then Exit Sub
		ris1()
		risq()
		ch3jk()
		If ikons = 0 Then rism()
	End Sub
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
		If Not IsInitializing Then Exit Sub
		Dim Index As Short = Check2.GetIndex(eventSender)
        Dim i As Short
		' A kkvv1 value of 1 suppresses every branch below.
		If kkvv1 = 1 Then GoTo EventExitSub
		If Index = 0 Then
			If Check2(0).Checked Then
                ' usv_Click is called only when usv's checked state differs from box 0. m_obn then
                ' runs in either case.
                If usv.Checked = False Then
                    Call usv_Click(usv, New System.EventArgs())
                End If
            Else
                If usv.Checked = True Then
                    Call usv_Click(usv, New System.EventArgs())
                End If
			End If
			Call m_obn()
		End If
		
		' Boxes 2 and 3 run the full redraw, which includes rist, and then m_obn.
		If Index = 2 Or Index = 3 Then
			ris1()
			risq()
			rist()
			ch3jk()
			If ikons = 0 Then rism()
			Call m_obn()
		End If
		
		' The message appears only when box 1 is rejected. The box is unchecked again only when
		' _Toolbar4_Button1 is off.
		If Index = 1 And Check2(1).Checked Then
			If _Toolbar4_Button1.Checked = False Then
				' Setting Checked here raises this handler again with box 1 unchecked. When
				' control returns, the block below also runs in this call, because the box is now
				' off.
				Check2(1).Checked = False
				MsgBox("Для неквадратных сечений не доступен параметр 'Размер сечения в пролетах различный'.", MsgBoxStyle.Information, "Параметры расчета")
			End If
		End If
		
		If Index = 1 And Not Check2(1).Checked Then
			For i = 6 To 12
				' Columns 6 to 12 of st12 rows 0 and 1 are overwritten with the single size from
				' Text1(0) and Text1(1). With box 1 off, every span gets the same values.
				st12(0, i) = Text1(0).Text
				st12(1, i) = Text1(1).Text
			Next i
			ris1()
			risq()
			rist()
			ch3jk()
			If ikons = 0 Then rism()
		End If
		
		' zapoma runs only when box 4 is cleared, not when it is set.
		If Index = 4 And Not Check2(4).Checked Then zapoma()
		GoTo EventExitSub
EventExitSub: 
		Exit Sub
		
	End Sub
	
	Private Sub dddlll()
		' Every result box gets the same back color and the text "---", so it shows no value until
		' it is filled again.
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
	End Sub
	
	Private Sub checkkk()
		' The message appears only when MS6, MS5 and MS1 each have exactly 2 rows, Check2(0) is
		' off, and each listed text box reads 0. Any nonzero entry skips it.
		If MS6.Rows = 2 And MS5.Rows = 2 And MS1.Rows = 2 And Val(Text10.Text) = 0 And Val(Text100.Text) = 0 And Not Check2(0).Checked And Val(Text14.Text) = 0 And Val(Text140.Text) = 0 And Val(Text16.Text) = 0 And Val(Text160.Text) = 0 And Val(Text1(3).Text) = 0 And Val(Text1(7).Text) = 0 Then
            MsgBox("Нагрузка не задана !", MsgBoxStyle.Information, "Расчет")
			' ichhkkk is set to 1 here but never cleared in this method, so the caller must reset
			' it before the next check.
			ichhkkk = 1
		End If
		
	End Sub
End Class
End Namespace
