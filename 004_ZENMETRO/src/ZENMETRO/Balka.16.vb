' Handles part of a span-and-support calculation form: editing a grid of concentrated bending
' moments, and reacting to the load-input and reinforcement-diameter option buttons. The MS5
' double-click handler asks for a moment, its offset and whether it is permanent. It writes them
' to columns 1–3 with the row number in column 0 and keeps one blank entry row at the bottom, then
' runs a fixed series of form routines. The option handlers share form-level state, chiefly
' sys9/sys8 and the kchr, kchs and kchp selections. Option3's double-click is rebuilt from
' MouseDown through BeginInvoke.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	
	Public WithEvents Image3 As System.Windows.Forms.PictureBox
	''' <summary>
	''' Its caption chooses which reinforcement group the Option3 buttons edit, because the handlers
	''' compare it with exact strings for bottom, top and transverse reinforcement.
	''' </summary>
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	
	Private Const SYNCHRONIZE As Integer = &H100000
	
	Private Sub MS5_dblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MS5.DblClick
		
		Dim n, S2 As Short
		Dim D3 As Short
		Dim max As Short
		
		' Column 1 holds the moment value; the row is the one the user double-clicked.
		MS5.Col = 1
		ss = InputBox("Задайте расчетное значение сосредоточенного изгибающего момента (0-убрать момент), т", "Сосредоточенный момент")
		' Cancel, or zero on the last (blank entry) row, leaves the grid untouched; Val of
		' non-numeric text is also 0, so such input is ignored too.
		If ss = "" Or (Val(ss) = 0 And MS5.Row = MS5.Rows - 1) Then Exit Sub
		
		
		' Val stops at a comma, so "2,5" is first made "2.5" (otherwise it reads 2); Format can
		' give "2,5" under a comma-decimal culture, which the second replacement undoes, and "3"
		' becomes "3.0".
		D3 = InStr(1, ss, ",", CompareMethod.Text)
		If D3 > 0 Then ss = VB.Left(ss, D3 - 1) & "." & VB.Right(ss, Len(ss) - D3)
		ss = VB6.Format(Val(ss), "0.0##")
		D3 = InStr(1, ss, ",", CompareMethod.Text)
		If D3 > 0 Then ss = VB.Left(ss, D3 - 1) & "." & VB.Right(ss, Len(ss) - D3)
		
		If ss = "" Or (Val(ss) = 0 And MS5.Row = MS5.Rows - 1) Then Exit Sub
		
		
		' Zero on an existing row deletes it: each later row is copied one row up and column 0
		' renumbered.
		If Val(ss) = 0 Then
			For max = MS5.Row + 1 To MS5.Rows - 1
				For n = 0 To 3
					MS5.Col = n : MS5.Row = max : ss = MS5.Text
					MS5.Row = max - 1
					If n = 0 Then
						MS5.Text = Str(MS5.Row)
					Else
						MS5.Text = ss
						MS5.CellBackColor = System.Drawing.Color.White
					End If
				Next n
			Next max
			' After the loop Row is the second-to-last row, now holding the blank entry row's
			' contents; the number the loop wrote there is cleared before the row count shrinks.
			MS5.Col = 0 : MS5.Text = "" : MS5.CellBackColor = System.Drawing.Color.White
			MS5.Rows = MS5.Rows - 1
		Else
			MS5.Text = ss
			' Each failed check jumps to again, the end of the loop body, so the prompt repeats;
			' Exit Do is reached only after every check passes.
			Do 
				MS5.Col = 2
				ss = InputBox("Задайте привязку от опоры (края консоли) слева , м", "Сосредоточенный момент")
				
				' Cancelling on the new row also clears the moment just written, so no half-filled
				' row remains; on an existing row the prompt repeats.
				If ss = "" And MS5.Row = MS5.Rows - 1 Then MS5.Col = 1 : MS5.Text = "" : Exit Sub
				If ss = "" And MS5.Row <> MS5.Rows - 1 Then GoTo again
				
				D3 = InStr(1, ss, ",", CompareMethod.Text)
				If D3 > 0 Then ss = VB.Left(ss, D3 - 1) & "." & VB.Right(ss, Len(ss) - D3)
				ss = VB6.Format(Val(ss), "0.0##")
				D3 = InStr(1, ss, ",", CompareMethod.Text)
				If D3 > 0 Then ss = VB.Left(ss, D3 - 1) & "." & VB.Right(ss, Len(ss) - D3)
				
				' Zero is accepted only with Option7(6) checked. The limit against the span length
				' in Text1(2) is strict or inclusive depending on Option7, Combo6 and
				' _Toolbar3_Button6: with span 6, Combo6 index 0 and Option7(7), an offset of 6 is
				' rejected if the button is unchecked and accepted if checked.
				If Val(ss) <= 0 And (Not Option7(6).Checked) Then MsgBox("Привязка должна иметь положительное значение!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				If Val(ss) < 0 And Option7(6).Checked Then MsgBox("Привязка должна иметь положительное или нулевое значение!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				If Combo6.SelectedIndex = 0 Then
					If Val(ss) >= Val(Text1(2).Text) And Option7(7).Checked And Not _Toolbar3_Button6.Checked Then MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
					If Val(ss) > Val(Text1(2).Text) And Option7(7).Checked And _Toolbar3_Button6.Checked Then MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				End If
				If Val(ss) > Val(Text1(2).Text) And Option7(12).Checked And _Toolbar3_Button6.Checked Then MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked And _Toolbar3_Button6.Checked Then MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				
				If Combo6.SelectedIndex <> 0 AndAlso (Val(ss) >= Val(Text1(2).Text)) And Not Option7(6).Checked And Not Option7(12).Checked Then MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.Critical, "Неверное значение") : GoTo again
				
				Exit Do 
again: 
			Loop 
			MS5.Text = ss : MS5.CellBackColor = System.Drawing.Color.White : MS5.Col = 3
			' MsgBox returns 6 for Yes, stored as "0" in column 3; No stores "1".
			S2 = MsgBox("Нагрузка постоянная (длительная) ?", MsgBoxStyle.YesNo, "Сосредоточенный момент")
			If S2 = 6 Then MS5.Text = "0" Else MS5.Text = "1"
			MS5.Col = 0 : MS5.Text = Str(MS5.Row)
			' Filling the blank last row appends a new blank row, keeping one entry row at the
			' bottom.
			If MS5.Row = MS5.Rows - 1 Then MS5.Rows = MS5.Rows + 1
			
		End If
		' Runs after both the delete and the add path, in this order; rism only when ikons is 0.
		zapoms5()
		pro()
		m_obn()
		ris1()
		risq()
		ch3jk()
		If ikons = 0 Then rism()
	End Sub
	
	Public Sub nnn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nnn.Click
		' Checking copies sys8 into sys9; unchecking leaves sys9 as it is.
		If nnn.Checked Then
			nnn.Checked = False
			
		Else
			nnn.Checked = True
			sys9 = sys8
			
		End If
		
	End Sub
	
	Private Sub Op6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Op6.CheckedChanged
		' Acts only while IsInitializing is True, and only for the button becoming checked.
		If Not IsInitializing Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Short = Op6.GetIndex(eventSender)
			' Index 1 makes Text1(27) a distributed load in kg/m and disables yth; other indexes
			' make it a c/Q1 pair such as 40/5000, enable yth and show Image3 only when kpod is 0.
			If Index = 1 Then
				Label3(24).Text = "   q(кг/м):"
				ToolTip1.SetToolTip(Text1(27), "Значение распределенной нагрузки")
				yth.Enabled = False
			Else
				Label3(24).Text = "c/Q1(см/кг):"
				Label3(24).Visible = True
				sys9 = sys8
				ToolTip1.SetToolTip(Text1(27), "Значение с/Q1 , например 40/5000 - сила 5000кг на расстоянии 40см (не дальше точки с МАХ моментом)")
				Text5.Visible = False
				If kpod = 0 Then Image3.Visible = True
				yth.Enabled = True
			End If
		End If
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		If Not IsInitializing Then Exit Sub
		If eventSender.Checked Then
			' Option Strict Off lets the integer become the text "1800".
			Text1(13).Text = 1800
			sys9 = sys8
		End If
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
		If Not IsInitializing Then Exit Sub
		If eventSender.Checked Then
			Text1(13).Text = 2900
			sys9 = sys8
		End If
	End Sub
	
	Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
		If Not IsInitializing Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Short = Option3.GetIndex(eventSender)
			If kop3 = 1 Then Exit Sub
			If ergr.Checked And Frame2.Text <> "Армирование (поперечка)" Then MsgBox("В режиме подбора продольной арматуры диаметр стержней расчетом выбирает программа ", MsgBoxStyle.Exclamation, "Диаметр арматуры") : Option3(Index).Checked = False
			If efrf.Checked And Frame2.Text = "Армирование (поперечка)" Then sys9 = sys8 : MsgBox("В режиме подбора поперечной арматуры диаметр стержней расчетом выбирает программа ", MsgBoxStyle.Exclamation, "Диаметр арматуры") : Option3(Index).Checked = False
			' The index is saved as kchr for bottom bars or kchs for top bars, according to
			' Frame2's caption.
			If Frame2.Text = "Армирование (нижняя)" Then
				kchr = Index
			End If
			If Frame2.Text = "Армирование (верхняя)" Then
				kchs = Index
			End If
			
			' A selection of 0 or more makes Text1(30)/(35) editable with the colour of
			' Text1(20)/(25), while -1 means none chosen; the TextChanged handlers are then run
			' directly.
			If kchr >= 0 Then Text1(30).BackColor = Text1(20).BackColor : Text1(30).ReadOnly = False
			If kchs >= 0 Then Text1(35).BackColor = Text1(25).BackColor : Text1(35).ReadOnly = False
			Text1_TextChanged(Text1(20), New System.EventArgs())
			Text1_TextChanged(Text1(25), New System.EventArgs())
			
			If Frame2.Text = "Армирование (поперечка)" Then
				' Transverse bars accept only indexes 0, 2, 4 and 5, which the message pairs with
				' diameters 6, 8, 10 and 12; other indexes are unchecked and the handler stops
				' before kchp and zapoma.
				If Index <> 0 And Index <> 2 And Index <> 4 And Index <> 5 Then MsgBox("Для поперечной арматуры доступны диаметры 6,8,10,12", MsgBoxStyle.Exclamation, "Диаметр арматуры") : Option3(Index).Checked = False : Exit Sub
				kchp = Index
			End If
			
			If Not efrf.Checked And Frame2.Text = "Армирование (поперечка)" Then
				' In manual transverse mode the matching a6/a8/a10/a12 click handler runs for the
				' same diameter.
				If Index = 0 Then a6_Click(a6, New System.EventArgs())
				If Index = 2 Then a8_Click(a8, New System.EventArgs())
				If Index = 4 Then a10_Click(a10, New System.EventArgs())
				If Index = 5 Then a12_Click(a12, New System.EventArgs())
			End If
			zapoma()
		End If
	End Sub
	
	Private Sub Option3_DblClick(ByRef Index As Short)
		' Double-clicking the selected top-bar button clears it and sets kchs to -1, which the >=
		' 0 check in Option3_CheckedChanged treats as no top bars.
		If Frame2.Text = "Армирование (верхняя)" And kchs = Index And Option3(Index).Checked Then Option3(Index).Checked = False : kchs = -1
	End Sub
	
	Private Sub Option3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option3.MouseDown
		' Integer division gives VB6 codes: Left &H100000 is 1, Right &H200000 is 2, Middle
		' &H400000 is 4; for keys Shift is 1, Control 2, Alt 4, summed when combined.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim Index As Short = Option3.GetIndex(eventSender)
		' VB6's DblClick of the option buttons, once the second click has checked the button again.
		If eventArgs.Clicks = 2 Then BeginInvoke(New MethodInvoker(Sub() Option3_DblClick(Index)))
	End Sub
End Class
End Namespace
