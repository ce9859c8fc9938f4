' Handlers for the beam form's span and display options. The span count and the span buttons drive
' the state: choosing a span pours that span's stored strings from st12, st13 and st14, and the
' grids kept on formq, back into the form's boxes, menus and grids, while the redraw routines turn
' the data into diagrams. Several handlers copy sys8 into sys9 before or after changing a setting.
' F4 gets a copy of the T diagram with a dotted grid drawn over it. Number and reserve inputs
' accept a comma and store the value with a period.
Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	
	' Number of spans (Combo6 index 0 = one span): spans 1 to n, Option7(7) to Option7(6 + n), are in
	' use and the others off, as risq, rism and rasch_prolet read them; a span that goes out of use
	' hands the selection to span 1, one that comes into use without a length takes the length of
	' the span before it (the diagrams divide by every span's length). The stored span results no
	' longer fit.
	Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
		Dim i As Short
		For i = 8 To 11
			' A button is on when its span number is no more than the combo index; for index 2,
			' buttons 8 and 9 are on and 10 and 11 are off.
			Option7(i).Enabled = (i - 7 <= Combo6.SelectedIndex)
			If Not Option7(i).Enabled And Option7(i).Checked Then Option7(7).Checked = True
			' The loop runs upward, so the copy cascades: when spans 9 and 10 both lack a length,
			' 10 receives the value just copied into 9.
			If Option7(i).Enabled And Val(st12(2, i)) = 0 Then st12(2, i) = st12(2, i - 1)
		Next i
		' The recalculation below runs only while IsInitializing is True. m_obn, pro and ris1 come
		' before the diagram routines, and rism runs only when ikons is 0.
		If Not IsInitializing Then Exit Sub
		m_obn()
		pro()
		ris1()
		risq()
		rist()
		ch3jk()
		If ikons = 0 Then rism()
	End Sub
	
	Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option7.CheckedChanged
		' CheckedChanged fires for the button losing its check as well as for the one gaining it,
		' so the work is limited to the newly checked button.
		If IsInitializing Then
			
			'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Checked. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If eventSender.Checked Then
				
				'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.GetIndex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Dim Index As Short = Option7.GetIndex(eventSender)
				Dim I As Short
				Dim cvb As Short
				If FreeFile = 2 Then Exit Sub
                '+++++++++++++++++++++++++++++++++++++++++++++++++
                If Index = 0 Then stoze = "0"
                If Index = 1 Then stoze = "0.0"
                If Index = 2 Then stoze = "0.0#"
                If Index = 3 Then stoze = "0.0##"
                If Index = 4 Then stoze = "0.0###"
                If Index = 5 Then stoze = "0.0####"
                '+++++++++++++++++++++++++++++++++++++++++++++++++
                If Index < 6 Then
					risq()
					rist()
					ch3jk()
					If ikons = 0 Then rism()
				End If
				' Buttons 6 to 12 load one span's stored data. iris1uu and iris1uu1 stay at 1
				' while the boxes are filled and are reset to 0 afterwards.
				If Index > 5 And Index < 13 Then
					iris1uu = 1
					iris1uu1 = 1
					Text1(0).Text = st12(0, Index)
					Text1(1).Text = st12(1, Index)
					Text1(2).Text = st12(2, Index)
					Text10.Text = st13(0, Index)
					Text100.Text = st13(1, Index)
					Text14.Text = st13(2, Index)
					Text140.Text = st13(3, Index)
					Text16.Text = st13(4, Index)
					Text160.Text = st13(5, Index)
					Text1(3).Text = st13(6, Index)
					Text1(7).Text = st13(7, Index)
					Text1(11).Text = st13(8, Index)
					' When the stored code in st13(9) is 3 or 4 and the matching toolbar item is
					' visible, the two box pairs are swapped. The toolbar routine then runs with
					' tbmen set to 1.
					If (Val(st13(9, Index)) = 3 And Tb4.Items(4).Visible) Or (Val(st13(9, Index)) = 4 And Tb4.Items(3).Visible) Then
						Dim t1 As String
						Dim t2 As String
						t1 = Text14.Text
						t2 = Text140.Text
						Text14.Text = Text16.Text
						Text140.Text = Text160.Text
						Text16.Text = t1
						Text160.Text = t2
						tbmen = 1
						If Tb4.Items(3).Visible = True Then
							tb4_mn3()
						Else
							tb4_mn4()
						End If
						tbmen = 0
					End If
					iris1uu = 0
					iris1uu1 = 0
					' Each grid is hidden while it is refilled and shown again only if it was
					' visible before. Setting Rows to 1 clears the old rows. Row 0 is never
					' copied, so the grid keeps its own header. MS2 gets the new row count but no
					' cell data.
					If MS1.Visible = True Then cvb = 1 Else cvb = 0
					MS1.Visible = False
					MS1.Rows = 1
					MS1.Rows = formq.MS1(Index).Rows
					MS2.Rows = MS1.Rows
					For I = 1 To formq.MS1(Index).Rows - 1
						formq.MS1(Index).Row = I
						MS1.Row = I
						formq.MS1(Index).Col = 0
						MS1.Col = 0
						MS1.Text = formq.MS1(Index).Text
						MS1.CellBackColor = formq.MS1(Index).CellBackColor
						formq.MS1(Index).Col = 1
						MS1.Col = 1
						MS1.Text = formq.MS1(Index).Text
						MS1.CellBackColor = formq.MS1(Index).CellBackColor
						formq.MS1(Index).Col = 2
						MS1.Col = 2
						MS1.Text = formq.MS1(Index).Text
						MS1.CellBackColor = formq.MS1(Index).CellBackColor
						formq.MS1(Index).Col = 3
						MS1.Col = 3
						MS1.Text = formq.MS1(Index).Text
						MS1.CellBackColor = formq.MS1(Index).CellBackColor
					Next I
					If cvb = 1 Then MS1.Visible = True
					If MS4.Visible = True Then cvb = 1 Else cvb = 0
					MS4.Visible = False
					MS4.Rows = 1
					MS4.Rows = formq.MS4(Index).Rows
					For I = 1 To formq.MS4(Index).Rows - 1
						formq.MS4(Index).Row = I
						MS4.Row = I
						formq.MS4(Index).Col = 0
						MS4.Col = 0
						MS4.Text = formq.MS4(Index).Text
						MS4.CellBackColor = formq.MS4(Index).CellBackColor
						formq.MS4(Index).Col = 1
						MS4.Col = 1
						MS4.Text = formq.MS4(Index).Text
						MS4.CellBackColor = formq.MS4(Index).CellBackColor
						formq.MS4(Index).Col = 2
						MS4.Col = 2
						MS4.Text = formq.MS4(Index).Text
						MS4.CellBackColor = formq.MS4(Index).CellBackColor
					Next I
					If cvb = 1 Then MS4.Visible = True
					If MS5.Visible = True Then cvb = 1 Else cvb = 0
					MS5.Visible = False
					MS5.Rows = 1
					MS5.Rows = formq.MS5(Index).Rows
					For I = 1 To formq.MS5(Index).Rows - 1
						formq.MS5(Index).Row = I
						MS5.Row = I
						formq.MS5(Index).Col = 0
						MS5.Col = 0
						MS5.Text = formq.MS5(Index).Text
						MS5.CellBackColor = formq.MS5(Index).CellBackColor
						formq.MS5(Index).Col = 1
						MS5.Col = 1
						MS5.Text = formq.MS5(Index).Text
						MS5.CellBackColor = formq.MS5(Index).CellBackColor
						formq.MS5(Index).Col = 2
						MS5.Col = 2
						MS5.Text = formq.MS5(Index).Text
						MS5.CellBackColor = formq.MS5(Index).CellBackColor
						formq.MS5(Index).Col = 3
						MS5.Col = 3
						MS5.Text = formq.MS5(Index).Text
						MS5.CellBackColor = formq.MS5(Index).CellBackColor
					Next I
					If cvb = 1 Then MS5.Visible = True
					If MS6.Visible = True Then cvb = 1 Else cvb = 0
					MS6.Visible = False
					MS6.Rows = 1
					MS6.Rows = formq.MS6(Index).Rows
					For I = 1 To formq.MS6(Index).Rows - 1
						formq.MS6(Index).Row = I
						MS6.Row = I
						formq.MS6(Index).Col = 0
						MS6.Col = 0
						MS6.Text = formq.MS6(Index).Text
						MS6.CellBackColor = formq.MS6(Index).CellBackColor
						formq.MS6(Index).Col = 1
						MS6.Col = 1
						MS6.Text = formq.MS6(Index).Text
						MS6.CellBackColor = formq.MS6(Index).CellBackColor
						formq.MS6(Index).Col = 2
						MS6.Col = 2
						MS6.Text = formq.MS6(Index).Text
						MS6.CellBackColor = formq.MS6(Index).CellBackColor
						formq.MS6(Index).Col = 3
						MS6.Col = 3
						MS6.Text = formq.MS6(Index).Text
						MS6.CellBackColor = formq.MS6(Index).CellBackColor
						formq.MS6(Index).Col = 4
						MS6.Col = 4
						MS6.Text = formq.MS6(Index).Text
						MS6.CellBackColor = formq.MS6(Index).CellBackColor
					Next I
					If cvb = 1 Then MS6.Visible = True
					' While iredd is 1, the menu click handlers are replayed with siredd and
					' siredd1 carrying the stored choices. iredd goes back to 0 at iop7met3.
					iredd = 1
					siredd = st14(1, Index)
					siredd1 = st14(3, Index)
					shp1_Click(shp1, New System.EventArgs())
					siredd = st14(2, Index)
					siredd1 = st14(4, Index)
					shp_Click(shp, New System.EventArgs())
					siredd = st14(5, Index)
					shh_Click(shh, New System.EventArgs())
					siredd = st14(6, Index)
					kst3_Click(kst3, New System.EventArgs())
					' These toggles fire only when the stored flag, 0 or 1, differs from the
					' current check state, so an option already in place is not toggled again.
					If Val(st14(7, Index)) = 0 And errtg.Checked = True Then ergr_Click(ergr, New System.EventArgs())
					If Val(st14(7, Index)) = 1 And errtg.Checked = False Then errtg_Click(errtg, New System.EventArgs())
					If Val(st14(11, Index)) = 0 And efrf1.Checked = True Then efrf_Click(efrf, New System.EventArgs())
					If Val(st14(11, Index)) = 1 And efrf1.Checked = False Then efrf1_Click(efrf1, New System.EventArgs())
					' The stored bar choices for the top, bottom and stirrup reinforcement are
					' taken only when iop10 is 0.
					If iop10 = 0 Then kchs = Val(st14(8, Index))
					If iop10 = 0 Then kchr = Val(st14(9, Index))
					If iop10 = 0 Then kchp = Val(st14(10, Index))
					' When iop7 is 1, the stored reinforcement, cover values and results are not
					' restored.
					If iop7 = 1 Then GoTo iop7met3
					qrkv = Val(st14(29, Index))
					qrkn = Val(st14(30, Index))
					qrkp = Val(st14(31, Index))
					qrdv = Val(st14(32, Index))
					qrdn = Val(st14(33, Index))
					qrshn1 = Val(st14(34, Index))
					qrshv1 = Val(st14(35, Index))
					sra1 = st14(12, Index)
					sra2 = st14(13, Index)
					sra3 = st14(14, Index)
					ssj1 = st14(15, Index)
					ssj2 = st14(16, Index)
					ssj3 = st14(17, Index)
					spo1 = st14(18, Index)
					spo2 = st14(19, Index)
					spo3 = st14(20, Index)
					
					' The frame caption decides which of the three stored reinforcement sets fills
					' Text3, Text4 and Text6. The radio button whose index matches the stored
					' choice is checked with kop3 set to 1. A stored value outside 0 to 15 checks
					' nothing.
					If Frame2.Text = "Армирование (нижняя)" Then
						Text3.Text = sra1
						Text4.Text = sra2
						Text6.Text = sra3
						'++++
						For I = 0 To 15
							kop3 = 1
							If kchr = I Then Option3(I).Checked = True
							kop3 = 0
						Next I
						'++++
					End If
					If Frame2.Text = "Армирование (верхняя)" Then
						Text3.Text = ssj1
						Text4.Text = ssj2
						Text6.Text = ssj3
						'++++
						For I = 0 To 15
							kop3 = 1
							If kchs = I Then Option3(I).Checked = True
							kop3 = 0
						Next I
						'++++
					End If
					If Frame2.Text = "Армирование (поперечка)" Then
						Text3.Text = spo1
						Text4.Text = spo2
						Text6.Text = spo3
						'++++
						For I = 0 To 15
							kop3 = 1
							If kchp = I Then Option3(I).Checked = True
							kop3 = 0
						Next I
						'++++
					End If
					' The four cover boxes are filled before zas runs.
					Text1(25).Text = st14(36, Index)
					Text1(20).Text = st14(37, Index)
					Text1(35).Text = st14(38, Index)
					Text1(30).Text = st14(39, Index)
					zas()
					Text5.Text = st14(40, Index)
					Text5.BackColor = System.Drawing.ColorTranslator.FromOle(Val(st14(41, Index)))
					' For button 6 or 12, the result boxes show "---" when the span length box is
					' zero or the matching check box is set.
					If (Index = 6 And (Val(Text1(2).Text) = 0 Or Check2(2).Checked)) Or (Index = 12 And (Val(Text1(2).Text) = 0 Or Check2(3).Checked)) Then
						Graf1.Clear(Color.White)
						Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text23.BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text24.BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text25.BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						Text29.BackColor = System.Drawing.ColorTranslator.FromOle(14737632)
						
						Text8(0).Text = "---"
						Text8(1).Text = "---"
						Text8(2).Text = "---"
						Text8(3).Text = "---"
						Text8(4).Text = "---"
						Text23.Text = "---"
						Text24.Text = "---"
						Text25.Text = "---"
						Text29.Text = "---"
					Else
						I = InStr(1, st14(21, Index), "^")
						Text8(1).Text = Microsoft.VisualBasic.Left(st14(21, Index), I - 1)
                        Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(21, Index), Len(st14(21, Index)) - I)))
                        I = InStr(1, st14(22, Index), "^")
                        Text8(0).Text = Microsoft.VisualBasic.Left(st14(22, Index), I - 1)
                        Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(22, Index), Len(st14(22, Index)) - I)))
                        I = InStr(1, st14(23, Index), "^")
                        Text8(3).Text = Microsoft.VisualBasic.Left(st14(23, Index), I - 1)
                        Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(23, Index), Len(st14(23, Index)) - I)))
                        I = InStr(1, st14(24, Index), "^")
                        Text8(2).Text = Microsoft.VisualBasic.Left(st14(24, Index), I - 1)
                        Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(24, Index), Len(st14(24, Index)) - I)))
                        I = InStr(1, st14(25, Index), "^")
                        Text8(4).Text = Microsoft.VisualBasic.Left(st14(25, Index), I - 1)
                        Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(25, Index), Len(st14(25, Index)) - I)))
                        I = InStr(1, st14(26, Index), "^")
                        Text25.Text = Microsoft.VisualBasic.Left(st14(26, Index), I - 1)
                        Text25.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(26, Index), Len(st14(26, Index)) - I)))
                        I = InStr(1, st14(27, Index), "^")
                        Text24.Text = Microsoft.VisualBasic.Left(st14(27, Index), I - 1)
                        Text24.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(27, Index), Len(st14(27, Index)) - I)))
                        I = InStr(1, st14(28, Index), "^")
                        Text23.Text = Microsoft.VisualBasic.Left(st14(28, Index), I - 1)
                        Text23.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Microsoft.VisualBasic.Right(st14(28, Index), Len(st14(28, Index)) - I)))
                        ' ktipr holds the stored value only while ris draws.
                        ktipr = Val(st14(42, Index))
                        ris()
                        ktipr = 0
                    End If
iop7met3:
					iredd = 0
				End If
			End If
		End If
	End Sub
	
	Private Sub P1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P1.Click
        ' The click is ignored when ktr is 1 or kfw is 17925. Option4 to Option6 stay visible when
        ' krs is 1 or 2.
        If ktr = 1 Or kfw = 17925 Then Exit Sub
        P1.Visible = False
        sys9 = sys8
        Image1.Visible = True
        If krs = 1 Or krs = 2 Then Exit Sub
        Option4.Visible = False
        Option5.Visible = False
        Option6.Visible = False
    End Sub

    ''' <summary>
    ''' Draws dotted vertical grid lines with mm labels over the image in F4.P1. It needs
    ''' F4.P1.Image to be set already.
    ''' </summary>
    Private Sub f4setka()
        Dim grr As Graphics = Graphics.FromImage(F4.P1.Image)
        qlobb()
        Dim I As Single
        Dim Val1 As Short
        Dim I1 As Integer
        '++++++++++++++++++++++++++++++++++
        Dim ll As Short
        '++++++++++++++++++++++++++++++++++
        Dim mh As Short
        Dim ih As Single
        '+++++++++++++++++++++++++++++++++++
        ll = F4.P1.ClientRectangle.Width
        mh = F4.P1.ClientRectangle.Height
        ' A zero qlob or a zero grid step ends the routine before the divisions below. The
        ' Graphics object is disposed on each exit.
        If qlob = 0 Then grr.Dispose() : Exit Sub

        If Val(shf55) = 0 Then grr.Dispose() : Exit Sub
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        pen1.Width = 1
        pen1.Color = Color.Black
        pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        F4.P1.Font = VB6.FontChangeSize(F4.P1.Font, 7)
        ' qlob times 1000 divided by the step gives the number of intervals. The drawable width,
        ' with 30 pixels kept at each side, divided by that count gives the spacing. For qlob 6, a
        ' step of 500 and a width of 660: 12 intervals, spacing 50, lines at 80, 130 and so on,
        ' labelled 500, 1000 and onward.
        I = 1000 * qlob / Val(shf55)
        I = (ll - 60) / I
        Val1 = 0
        I1 = Val(shf55)
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        For ih = 30 + I To ll - 31 Step I
            ' Each line runs from the top to 200 pixels below the client height, so it always
            ' reaches the bottom edge.
            grr.DrawLine(pen1, ih, 0.0!, ih, mh + 200)
            grr.DrawString(VB6.Format(I1, "0"), F4.P1.Font, Brushes.Black, ih + 5.0!, 0)
            I1 = I1 + Val(shf55)
        Next
        ' pen1 is shared with other drawing, so its dash style is set back to solid.
        pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        grr.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the T diagram enlarged in F4. p5 is hidden and given F4.P1's size, and rist redraws it
    ''' at that size. A clone of that image goes to F4. Then p5 gets its old size back and rist
    ''' redraws it again. The grid is drawn last, on F4's copy.
    ''' </summary>
    Friend Sub p5_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles p5.Click
        p5.Visible = False
        Dim rr As Integer
        Dim cc As Integer
        rr = p5.Width
        cc = p5.Height
        p5.Width = F4.P1.Width
        p5.Height = F4.P1.Height - 30
        rist()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        F4.P1.Image = CType(p5.Image.Clone, Image)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        F4.Text = "Эпюра T (тм)"
        F4.Show()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If shf55 = "" Then shf55 = "0"
        F4.ewe.Text = shf55 & " - Шаг сетки, мм"
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        p5.Width = rr
        p5.Height = cc
        rist()
        p5.Visible = True
        Call f4setka()
    End Sub


    ''' <summary>
    ''' podh1 and podh2 act as a pair: checking one unchecks the other.
    ''' </summary>
    Public Sub podh1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles podh1.Click
        podh1.Checked = True
        sys9 = sys8
        podh2.Checked = False
    End Sub
    Public Sub podh2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles podh2.Click
        sys9 = sys8
        podh2.Checked = True
        podh1.Checked = False
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub pra_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles pra.Click
        Dim t As String
        Dim tt As Short
        ' An empty or cancelled input leaves the setting as it is.
        t = InputBox("Введите значение процента армирования, %", "Процент армирования")
        If t = "" Then Exit Sub
        ' Val reads only a period as the decimal point, so "1,5" is rewritten as "1.5" before Val.
        tt = InStr(1, t, ",", CompareMethod.Text)
        sys9 = sys8
        If tt > 0 Then t = Microsoft.VisualBasic.Left(t, tt - 1) & "." & Microsoft.VisualBasic.Right(t, Microsoft.VisualBasic.Len(t) - tt)
        ' The format may give a comma under the current culture, so it is turned into a period
        ' again. Input that is not a number ends up as "0.0", which the caption marks as "not
        ' counted".
        t = VB6.Format(Val(t), "0.0##")
        tt = InStr(1, t, ",", CompareMethod.Text)
        If tt > 0 Then t = Microsoft.VisualBasic.Left(t, tt - 1) & "." & Microsoft.VisualBasic.Right(t, Microsoft.VisualBasic.Len(t) - tt)
        If t = "" Then Exit Sub
        pra.Text = t & " - Процент армирования (0-не учитывать)"
    End Sub
    ''' <summary>
    ''' Reserve factors on the required area in selection: ktre for the longitudinal bars, ktre1 for
    ''' the stirrups. The factor leads the caption, where Val reads it; zero would leave no area.
    ''' </summary>
    Public Sub ktre_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ktre.Click, ktre1.Click
        Dim t As String
        Dim tt As Short
        ' Both menu items share this handler. eventSender says which caption to change.
        Dim item As System.Windows.Forms.ToolStripMenuItem = eventSender
        t = InputBox("Введите значение коэффициента запаса по площади арматуры", "Коэффициент запаса")
        If t = "" Then Exit Sub
        tt = InStr(1, t, ",", CompareMethod.Text)
        sys9 = sys8
        If tt > 0 Then t = Microsoft.VisualBasic.Left(t, tt - 1) & "." & Microsoft.VisualBasic.Right(t, Microsoft.VisualBasic.Len(t) - tt)
        t = VB6.Format(Val(t), "0.0##")
        tt = InStr(1, t, ",", CompareMethod.Text)
        If tt > 0 Then t = Microsoft.VisualBasic.Left(t, tt - 1) & "." & Microsoft.VisualBasic.Right(t, Microsoft.VisualBasic.Len(t) - tt)
        ' Zero, negative and non-numeric inputs are rejected, and the caption stays as it was.
        If Val(t) <= 0 Then Exit Sub
        ' Only the number before " - " is replaced; the rest of the caption stays the same.
        item.Text = t & Mid(item.Text, InStr(1, item.Text, " - "))
    End Sub
    Public Sub qqq_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles qqq.Click
        ' qqq and www act as a pair, like rgh and rsh below.
        qqq.Checked = True
        sys9 = sys8
        www.Checked = False
        ' The advice message appears only when the two cover values differ and ergr, dfr and arz
        ' are all checked.
        If Val(Text1(20).Text) <> Val(Text1(25).Text) And www.Checked = False And ergr.Checked = True And dfr.Checked = True And arz.Checked = True Then MsgBox("При зеркальном армировании и разных защитных слоях в режиме подбора продольной арматуры при расчете сечения с заданными размерами рекомендуется оставить включенной настройку 'Количество стержней неизменно'", MsgBoxStyle.Information, "Зеркальное армирование")

    End Sub
    ''' <summary>
    ''' Checking rgh unchecks rsh and copies sys8 into sys9.
    ''' </summary>
    Public Sub rgh_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles rgh.Click
        rgh.Checked = True
        sys9 = sys8
        rsh.Checked = False
    End Sub
End Class
End Namespace
