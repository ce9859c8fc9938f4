' Sends a reinforced section to the main form for the obrovik check and caps the anchorage length
' qls. obrovik_sv fills Ui.MainForm with the section sizes, the forces and a bar table. It then
' sets Text10 to a marker and spins until that text changes. A minus sign in the reply sets ssvaya
' and, for the round bored pile, qsvon. ls_ls caps qls by two limits and logs each check, and
' ch3jk sets the ikons flag from Combo6, Check2 and st12.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Menu items addressed by index; when item 2 is checked, ls_ls applies its limits even if qh0
    ''' is 100 or more.
    ''' </summary>
    Public WithEvents kprklkf As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	
	Private Sub obrovik_sv()
		Dim i, j As Short
		Dim qrkn1 As Short
		Dim qls1 As Short
		Dim sgg, shh As Short
		' ikrn and i3 change meaning by branch: bar-axis radius and angle in the round layout, the
		' two bar diameters in cm in the rectangular one.
		Dim ikrn, i3 As Double
		Dim svvs As Short
		
		' The test iarm_sva = 1 And i_kvbur = 2 selects the round bored pile here, in the bar
		' layout and in the qsvon handling below; any other combination is treated as a rectangle.
		If iarm_sva = 1 And i_kvbur = 2 Then 
			CType(Ui.MainForm.Toolbar1.Items.Item(6), ToolStripButton).Checked = True
            Ui.MainForm.Text5(4).Text = VB6.Format(Module1.i_bur_d_obrovik, "0")
        Else
            CType(Ui.MainForm.Toolbar1.Items.Item(1), ToolStripButton).Checked = True
            ' Section sizes are in metres and the obrovik fields in mm. Cover Text1(20) is in cm,
            ' hence the *10 elsewhere.
            Ui.MainForm.ResultBoxOne.Text = VB6.Format(Val(Text1(0).Text) * 1000, "0")
            Ui.MainForm.ResultBoxTwo.Text = VB6.Format(Val(Text1(1).Text) * 1000, "0")
        End If
        Ui.MainForm.ResultBoxThree.Text = VB6.Format(jndm_p / 1000, "0.0##")


        ' With iarm_sva = 0 the moments come from the jndm values, and is2 picks jndm_mx0 up to 2
        ' and jndm_mx1 above 2; otherwise nsvmx and nsvmy are sent.
        If iarm_sva = 0 Then
            If is2 <= 2 Then
                Ui.MainForm.Text1.Text = VB6.Format(jndm_mx0, "0.0##")
            End If
            If is2 > 2 Then
                Ui.MainForm.Text1.Text = VB6.Format(jndm_mx1, "0.0##")
            End If

            Ui.MainForm.Text2.Text = VB6.Format(jndm_my, "0.0##")
        Else
            Ui.MainForm.Text1.Text = VB6.Format(nsvmx, "0.0##")
            Ui.MainForm.Text2.Text = VB6.Format(nsvmy, "0.0##")
        End If


        If iarm_sva = 1 And i_kvbur = 2 Then 
			' The round bored pile's i_bur_kol_obrovik bars of i_bur_diam_obrovik mm (from 1.rms)
			' stand evenly on the circle at the cover (Text1(20), cm, to the bar axis).
			ikrn = Module1.i_bur_d_obrovik / 2 - Val(Text1(20).Text) * 10
			' ikrn is the bar-axis radius in mm: an 800 mm pile with 5 cm cover gives 400 - 50 =
			' 350. Setting Rows to 1 first drops the old rows, and n bars then need n + 2 rows.
			Ui.MainForm.FlexGridOne.Rows = 1
			Ui.MainForm.FlexGridOne.Rows = i_bur_kol_obrovik + 2
			For i = 1 To i_bur_kol_obrovik
				' The first bar sits at angle 2π/n and the last at 2π, on the positive x axis; 4
				' bars at radius 350 give about (0, 350), (-350, 0), (0, -350), (350, 0).
				i3 = 2 * System.Math.PI * i / i_bur_kol_obrovik
				Ui.MainForm.NewBarRow(i)
				Ui.MainForm.FlexGridOne.Col = 1
				Ui.MainForm.FlexGridOne.Text = VB6.Format(ikrn * System.Math.Cos(i3), "0")
				Ui.MainForm.FlexGridOne.Col = 2
				Ui.MainForm.FlexGridOne.Text = VB6.Format(ikrn * System.Math.Sin(i3), "0")
				Ui.MainForm.FlexGridOne.Col = 3
				Ui.MainForm.FlexGridOne.Text = VB6.Format(i_bur_diam_obrovik, "0")
			Next i
			Ui.MainForm.Text10.Text = "s1"
			' This is the same handshake with the marker "s1".
			Do 
			Loop While Ui.MainForm.Text10.Text = "s1"
		Else
			qrkn1 = qrkn
			qls1 = irkn_obrovik
			' Fewer than two bars on either side jumps to bal1, which skips the table, the report
			' option and the handshake, so ssvaya and qsvon keep their earlier values.
			If qrkn1 <= 1 Then GoTo bal1
			If qls1 <= 1 Then GoTo bal1
			' A zero diameter drops that side's bars, and its loop does not run; the spacing
			' divisor for that side becomes -1, not zero.
			If qrdn = 0 Then qrkn1 = 0
			If jrdn_obrovik = 0 Then qls1 = 0
			
            Ui.MainForm.FlexGridOne.Rows = 1
			Ui.MainForm.FlexGridOne.Rows = 2
			Ui.MainForm.FlexGridOne.Row = 1
			' When both sets exist the four corners are shared, hence the -4; 4 and 3 bars give 8
			' + 6 - 4 + 2 = 12 rows.
			If qrkn1 <> 0 And qls1 <> 0 Then
				Ui.MainForm.FlexGridOne.Rows = 2 * qrkn1 + 2 * qls1 - 4 + 2
			Else
                Ui.MainForm.FlexGridOne.Rows = 2 * qrkn1 + 2 * qls1 + 2
            End If

            ' Axis spacing in whole mm, with cover taken off both ends: sides 0.4 m and 0.6 m,
            ' cover 4 cm, qls1 = 3 and qrkn1 = 4 give sgg = 320 / 2 = 160 and shh = 520 / 3,
            ' stored as 173.
            sgg = (Val(Text1(0).Text) * 1000 - Val(Text1(20).Text) * 10 * 2) / (qls1 - 1)
			shh = (Val(Text1(1).Text) * 1000 - Val(Text1(20).Text) * 10 * 2) / (qrkn1 - 1)
			ikrn = qrdn
			i3 = jrdn_obrovik
			
			' In that example svvs walks along the Text1(1) side as -260, -87, 86, 259, adding the
			' rounded shh each time.
			svvs = -Val(Text1(1).Text) * 1000 / 2 + Val(Text1(20).Text) * 10
			For i = 1 To qrkn1
				
				' Corners go to the larger bar. This set skips its end positions when qrdn is
				' below jrdn_obrovik, and the second set skips them when jrdn_obrovik is not
				' larger, so on a tie the corners keep qrdn.
				If ikrn < i3 And (i = 1 Or i = qrkn1) Then GoTo bal91
				For j = 1 To 2
					
					Ui.MainForm.FlexGridOne.Col = 0
                    Ui.MainForm.FlexGridOne.Text = Str(Ui.MainForm.FlexGridOne.Row)
                    Ui.MainForm.FlexGridOne.Col = 1
					
                    Ui.MainForm.FlexGridOne.Text = VB6.Format(svvs, "0")

                    Ui.MainForm.FlexGridOne.Col = 2
					If j = 1 Then Ui.MainForm.FlexGridOne.Text = VB6.Format(-Val(Text1(0).Text) * 1000 / 2 + Val(Text1(20).Text) * 10, "0")
					If j = 2 Then Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Text1(0).Text) * 1000 / 2 - Val(Text1(20).Text) * 10, "0")
					Ui.MainForm.FlexGridOne.Col = 3
					' The diameter is held in cm and written to column 3 in mm.
					Ui.MainForm.FlexGridOne.Text = VB6.Format(ikrn * 10, "0")
					Ui.MainForm.FlexGridOne.Col = 5
					Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Combo2.Text), "0")
					Ui.MainForm.FlexGridOne.Col = 6
					Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Combo3.Text), "0")
					Ui.MainForm.FlexGridOne.Col = 7
                    Ui.MainForm.FlexGridOne.Text = "0.025"
                    Ui.MainForm.FlexGridOne.Row = Ui.MainForm.FlexGridOne.Row + 1

                Next j

bal91:
                svvs = svvs + shh
			Next i
			
			' The second set runs along the Text1(0) side in sgg steps, on the two faces set by
			' Text1(1), with diameter jrdn_obrovik.
			svvs = -Val(Text1(0).Text) * 1000 / 2 + Val(Text1(20).Text) * 10
			For i = 1 To qls1
				
				If i3 <= ikrn And (i = 1 Or i = qls1) Then GoTo bal92
				For j = 1 To 2
					Ui.MainForm.FlexGridOne.Col = 0
                    Ui.MainForm.FlexGridOne.Text = Str(Ui.MainForm.FlexGridOne.Row)
                    Ui.MainForm.FlexGridOne.Col = 1
					If j = 1 Then Ui.MainForm.FlexGridOne.Text = VB6.Format(-Val(Text1(1).Text) * 1000 / 2 + Val(Text1(20).Text) * 10, "0")
					If j = 2 Then Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Text1(1).Text) * 1000 / 2 - Val(Text1(20).Text) * 10, "0")
					Ui.MainForm.FlexGridOne.Col = 2
					Ui.MainForm.FlexGridOne.Text = VB6.Format(svvs, "0")
					Ui.MainForm.FlexGridOne.Col = 3
					Ui.MainForm.FlexGridOne.Text = VB6.Format(i3 * 10, "0")
					Ui.MainForm.FlexGridOne.Col = 5
					Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Combo2.Text), "0")
					Ui.MainForm.FlexGridOne.Col = 6
					Ui.MainForm.FlexGridOne.Text = VB6.Format(Val(Combo3.Text), "0")
					Ui.MainForm.FlexGridOne.Col = 7
                    Ui.MainForm.FlexGridOne.Text = "0.025"
                    Ui.MainForm.FlexGridOne.Row = Ui.MainForm.FlexGridOne.Row + 1
                Next j
bal92:
                svvs = svvs + sgg
			Next i
		End If
		' ib_otchet = 1 ticks OptionCheckThree; any other value clears it.
		If ib_otchet = 1 Then
            Ui.MainForm.OptionCheckThree.Checked = True
        Else
            Ui.MainForm.OptionCheckThree.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        Ui.MainForm.Text10.Text = "s"
		' Busy-waits until the obrovik form replaces "s" with its result. The lines below only test
		' that text for a "-".
		Do 
		Loop While Ui.MainForm.Text10.Text = "s"
		
        ' A minus sign anywhere in the reply sets ssvaya to "!"; nothing here clears it otherwise.
        If InStr(1, Ui.MainForm.Text10.Text, "-") >= 1 Then ssvaya = "!"

        If InStr(1, Ui.MainForm.Text10.Text, "-") >= 1 And iarm_sva = 1 And i_kvbur = 2 Then  'если слева сжатая арматура
            qsvon = -1
        End If

        ' For the round pile with no minus in the reply, qsvon is raised to nkfn or nkfm when
        ' either is positive and larger, so it ends as the largest of the three.
        If iarm_sva = 1 And i_kvbur = 2 And qsvon <> -1 Then
            If nkfn > 0 And nkfn > qsvon Then qsvon = nkfn
            If nkfm > 0 And nkfm > qsvon Then qsvon = nkfm
        End If
bal1: 
    End Sub
    
    Private Sub ls_ls()
		
		' Both limits apply only when qh0 < 100 or menu item 2 is checked, so qls ends as min(qls,
		' 40*qrdn, 40). With qrdn = 1.2, a qls of 50 becomes 48 and then 40.
		If qh0 < 100 Or kprklkf(2).Checked = True Then
			' Form3.R1 gets the step-by-step trace only when kot is 1, but Text5 always receives
			' the result lines.
			If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls <= 40*ds = " & VB6.Format(40 * qrdn, "0.0") & "см" & vbCrLf
            End If

            If qls <= 40 * qrdn Then
				If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                End If
                Text5.Text = Text5.Text & "ls <= 40*ds - выполняется" & vbCrLf
			Else
				If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 40*ds" & vbCrLf
                End If
                Text5.Text = Text5.Text & "ls <= 40*ds - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 40*ds" & vbCrLf
                qls = 40 * qrdn

            End If
		End If
		
		If qh0 < 100 Or kprklkf(2).Checked = True Then
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & "Проверяем условие ls <= 40см" & vbCrLf
            End If

            If qls <= 40 Then
				If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text & "Условие выполняется" & vbCrLf
                End If
                Text5.Text = Text5.Text & "ls <= 40см - выполняется" & vbCrLf
			Else
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text & "Условие не выполняется - принимаем ls = 40см" & vbCrLf
                End If
                Text5.Text = Text5.Text & "ls <= 40см - не выполняется" & vbCrLf
                Text5.Text = Text5.Text & "принимаем ls = 40см" & vbCrLf
                qls = 40
			End If
		End If
		
	End Sub
	
	Private Sub ch3jk()
		
		' ikons becomes 1 on the first test that holds: Combo6 past its first entry, Check2(2)
		' unchecked with st12(2, 6) positive, or Check2(3) unchecked with st12(2, 12) positive.
		' Only when none holds does ikons stay 0 and Option7(7) get checked.
		ikons = 0
		If Combo6.SelectedIndex > 0 Then
            ikons = 1
        ElseIf Check2(2).Checked = False And Val(st12(2, 6)) > 0 Then 
			ikons = 1
        ElseIf Check2(3).Checked = False And Val(st12(2, 12)) > 0 Then 
			ikons = 1
        Else
            Option7(7).Checked = True
        End If
		
	End Sub
End Class
End Namespace
