' Computes plate moments for a triangular load (qt) and a uniform load (qr) from coefficient
' tables, and shows them in this form's Text3 array. ras reads the spans from Text3(6) and
' Text3(8) and the loads from Text3(9) and Text3(10). Each block whose Tb1 and Tbr button states
' all match interpolates its scheme's coefficients linearly by the side ratio, then writes scaled,
' rounded results to Text3(0) to Text3(5) and Text3(7). ras then calls momtre to keep these
' triangular-only values, calls raspr when qr is nonzero, and ends with momtre1, which needs both
' the kept values and the final Text3 contents. The fields krt and krr count matched schemes,
' while qlx, qly, qly1, qr and qt carry the parsed inputs between the methods; Label9, Image1,
' Image2 and Timer2 report the outcome.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Drives a whole calculation. It clears the outputs, parses and checks the inputs, and runs
	''' every triangular-load block whose button pattern matches; each match bumps krt. It then
	''' hands over to momtre, raspr and momtre1, enables the result buttons by which outputs are
	''' nonzero, and sets the status label. Every error path writes Label9 in dark red, shows
	''' Image2, hides Image1, starts Timer2 and leaves at once.
	''' </summary>
	Private Sub ras()
		Dim j As Short
		' Holds the width of the current ratio interval in the Step 2 loops of the Lx/Ly <= 2.0
		' blocks, which divide by it when interpolating.
		Dim k As Double
		
		' Both counters start at zero on each run. The closing checks read 0 as "no scheme covered
		' this load" and more than 1 as "schemes duplicated".
		krt = 0
		krr = 0
		
		' Clears Text3(0) to Text3(5) and Text3(7) but not Text3(6), which holds Lx. At j = 6 the
		' index jumps to 7, Text3(7) is cleared, and Next moves j to 8, which ends the loop. The
		' zeros matter because many blocks write only some of these fields, and the button checks
		' near the end treat 0 as "no result".
		For j = 0 To 7
			If j = 6 Then j = 7
			
			Text3(j).Text = "0"
		Next j
		
		' While Timer1 runs, ras returns at this point, so the user sees only the cleared outputs.
		If Timer1.Enabled = True Then
			Exit Sub
		End If
		' Spans are read in the input units and divided by 1000. qly1 starts equal to qly. It is
		' the copy that the interval tests use, so it can be nudged off an exact table edge while
		' qly keeps the true value for interpolation and scaling.
		qlx = Val(Text3(6).Text) / 1000
		qly = Val(Text3(8).Text) / 1000
		qly1 = Val(Text3(8).Text) / 1000
		
		' Val returns 0 for empty or non-numeric text, so a blank span becomes 1 instead of
		' causing a division by zero in the ratio tests below.
		If qlx = 0 Then qlx = 1
		If qly = 0 Then qly = 1
		If qly1 = 0 Then qly1 = 1
		
		' The Lx/Ly tables end at 1.5, and their last interval is [1.4, 1.5), so an exact 1.5
		' would match nothing. Example: Lx = 3000 and Ly = 2000 give 3 / 2.001 = 1.49925, which
		' falls in the last interval. Interpolation still uses qlx / qly = 1.5, so t = (1.5 - 1.4)
		' / 0.1 = 1 and the last table entry results.
		If qlx / qly = 1.5 Then qly1 = qly + 0.001
		
		' qr is the uniform load from Text3(9) and qt the triangular load from Text3(10). Both
		' stay in their input units.
		qr = Val(Text3(9).Text)
		qt = Val(Text3(10).Text)
		
		' With no load at all and Ch2 unchecked, there is nothing to compute. The Command buttons
		' keep their previous state because this exit comes before they are disabled.
		If qr = 0 And qt = 0 And Ch2.CheckState = CheckState.Unchecked Then
			Label9.Text = "Нагрузка не задана !"
			Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
			Image2.Visible = True
			Image1.Visible = False
			Timer2.Enabled = True
			Exit Sub
		End If
		
NoRaspred:
		
		Dim i As Short
		' These locals receive the interpolated coefficients of the matched block; the names are
		' reused for different table columns from block to block.
		Dim vxk, zz, mx, mxdn, mxdv, mxk, mxkn, mxkv As Double
		
		' Set by each matched block to qt * qlx * qly / 2, which then scales the moments or
		' Text3(7).
		Dim y1p1 As Double = 0
		
		' With Ch2 checked, qr grows by 2.75 times the value in balka.Text1(0); a value of 0.2
		' there adds 0.55. This also makes qr nonzero when Text3(9) is empty, which is why the
		' check above lets Ch2 alone pass.
		If Ch2.CheckState = CheckState.Checked Then
			qr = qr + 2.75 * Val(balka.Text1(0).Text)
		End If
		
		' Without a uniform load raspr is never called, so krr is set to 1 here and stays 1.
		' Likewise krt becomes 1 without a triangular load, since every triangular block needs qt
		' > 0. Either way the closing check does not report an absent load as an unsupported
		' scheme.
		If qr = 0 Then krr = 1
		If qt = 0 Then krt = krt + 1
		
		' Disabled before any block runs and re-enabled only after a full pass by the result
		' checks near the end. A ratio error exit in any block leaves all three disabled.
		Command1.Enabled = False
		Command2.Enabled = False
		Command3.Enabled = False
		
NoTreug:

		'ТРЕУГОЛЬНАЯ
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			' First of four schemes with all four Tb1 groups on Button2; the Tbr button chosen
			' decides which tables apply and where each value lands. The ratio Lx/Ly must not
			' exceed 1.5. Below 1.0 the loop matches no interval, so krt stays unchanged and the
			' outputs stay 0.
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			' Six entries per table, one for each Lx/Ly of 1.0, 1.1, 1.2, 1.3, 1.4 and 1.5. Index
			' i pairs with the lower end of the interval, and i + 1 with the upper end.
			ak(0) = 0.0184 : ak(1) = 0.0205 : ak(2) = 0.0221 : ak(3) = 0.0229 : ak(4) = 0.0235 : ak(5) = 0.0241
			ad(0) = 0.0206 : ad(1) = 0.019 : ad(2) = 0.0173 : ad(3) = 0.0156 : ad(4) = 0.0137 : ad(5) = 0.012
			bk(0) = 0.0448 : bk(1) = 0.0477 : bk(2) = 0.0495 : bk(3) = 0.0504 : bk(4) = 0.0508 : bk(5) = 0.051
			bdn(0) = 0.0562 : bdn(1) = 0.0538 : bdn(2) = 0.0506 : bdn(3) = 0.047 : bdn(4) = 0.0431 : bdn(5) = 0.0387
			bdv(0) = 0.0332 : bdv(1) = 0.0302 : bdv(2) = 0.0271 : bdv(3) = 0.0237 : bdv(4) = 0.0204 : bdv(5) = 0.0168
			' i runs 0 to 4 in step with j = 10 to 14, so table index i belongs to ratio j / 10.
			i = -1
			For j = 10 To 14
				i = i + 1
				' Chooses the interval [j/10, (j+1)/10) that holds the nudged ratio qlx / qly1.
				' Example: Lx = 5750 and Ly = 5000 give 1.15, which matches only j = 11, so i = 1.
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					' Linear interpolation with t = (ratio - j/10) / 0.1. For the ratio 1.15, t =
					' 0.5, and zz = 0.0205 + 0.5 * (0.0221 - 0.0205) = 0.0213.
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					mxdn = ((qlx / qly) - (j / 10)) / 0.1 * (bdn(i + 1) - bdn(i)) + bdn(i)
					mxdv = ((qlx / qly) - (j / 10)) / 0.1 * (bdv(i + 1) - bdv(i)) + bdv(i)
					
					' Half of qt times the plate area qlx * qly. Every moment of this block is a
					' coefficient times this value.
					y1p1 = qt * qlx * qly / 2
					' Values are scaled by 100000 and rounded to whole numbers by the "0" format.
					' Example: qt = 1, Lx = 3000 and Ly = 2000 give y1p1 = 3 and vxk = ad(5) =
					' 0.012, so Text3(4) shows 3600.
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					' The same mxk goes to both Text3(2) and Text3(3) in this scheme.
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mxdn * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mxdv * y1p1 * 100000, "0")
					' For qt = 1, qlx = 3 and qly = 2: 3 / (10 + 6.667) = 0.18, then times 0.35 /
					' 0.15 gives 0.42, which becomes 420.
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.15 + 0.5 * qly / 0.15) * 0.35 / 0.15 * 1000, "0")
					
					' Counts this scheme as matched. If a later block also matches, it overwrites
					' the Text3 fields it writes, and krt above 1 triggers the duplicate warning.
					krt = krt + 1
				End If
			Next 
		End If
		
		' Uses the same tables as the Tbr1_Button4 scheme above, but puts the bdn and bdv results
		' the other way round between Text3(0) and Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0184 : ak(1) = 0.0205 : ak(2) = 0.0221 : ak(3) = 0.0229 : ak(4) = 0.0235 : ak(5) = 0.0241
			ad(0) = 0.0206 : ad(1) = 0.019 : ad(2) = 0.0173 : ad(3) = 0.0156 : ad(4) = 0.0137 : ad(5) = 0.012
			bk(0) = 0.0448 : bk(1) = 0.0477 : bk(2) = 0.0495 : bk(3) = 0.0504 : bk(4) = 0.0508 : bk(5) = 0.051
			bdn(0) = 0.0562 : bdn(1) = 0.0538 : bdn(2) = 0.0506 : bdn(3) = 0.047 : bdn(4) = 0.0431 : bdn(5) = 0.0387
			bdv(0) = 0.0332 : bdv(1) = 0.0302 : bdv(2) = 0.0271 : bdv(3) = 0.0237 : bdv(4) = 0.0204 : bdv(5) = 0.0168
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					mxdn = ((qlx / qly) - (j / 10)) / 0.1 * (bdn(i + 1) - bdn(i)) + bdn(i)
					mxdv = ((qlx / qly) - (j / 10)) / 0.1 * (bdv(i + 1) - bdv(i)) + bdv(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					' This exchange of mxdv and mxdn is the only difference in output from the
					' Tbr1_Button4 scheme.
					Text3(1).Text = VB6.Format(mxdv * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mxdn * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.15 + 0.5 * qly / 0.15) * 0.35 / 0.15 * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Tbr2_Button1 scheme with all Tb1 groups on Button2. Here the two results that differ are
		' bkn and bkv, going to Text3(2) and Text3(3), while the single bd value fills both
		' Text3(0) and Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0206 : ak(1) = 0.0218 : ak(2) = 0.0227 : ak(3) = 0.0231 : ak(4) = 0.0233 : ak(5) = 0.0233
			ad(0) = 0.0184 : ad(1) = 0.016 : ad(2) = 0.0137 : ad(3) = 0.0112 : ad(4) = 0.009 : ad(5) = 0.0072
			bkn(0) = 0.0562 : bkn(1) = 0.0576 : bkn(2) = 0.058 : bkn(3) = 0.0577 : bkn(4) = 0.0569 : bkn(5) = 0.0556
			bkv(0) = 0.0332 : bkv(1) = 0.0353 : bkv(2) = 0.0357 : bkv(3) = 0.0376 : bkv(4) = 0.038 : bkv(5) = 0.0382
			bd(0) = 0.0446 : bd(1) = 0.0411 : bd(2) = 0.0372 : bd(3) = 0.0336 : bd(4) = 0.0302 : bd(5) = 0.0276
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxkn = ((qlx / qly) - (j / 10)) / 0.1 * (bkn(i + 1) - bkn(i)) + bkn(i)
					mxkv = ((qlx / qly) - (j / 10)) / 0.1 * (bkv(i + 1) - bkv(i)) + bkv(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					' Here mxkv goes to Text3(2) and mxkn to Text3(3). The Tbr2_Button2 scheme
					' below reverses this.
					Text3(2).Text = VB6.Format(mxkv * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxkn * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.15 + 0.5 * qly / 0.15) * 0.35 / 0.15 * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Tables identical to the Tbr2_Button1 scheme; only the placement of mxkn and mxkv is
		' exchanged.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0206 : ak(1) = 0.0218 : ak(2) = 0.0227 : ak(3) = 0.0231 : ak(4) = 0.0233 : ak(5) = 0.0233
			ad(0) = 0.0184 : ad(1) = 0.016 : ad(2) = 0.0137 : ad(3) = 0.0112 : ad(4) = 0.009 : ad(5) = 0.0072
			bkn(0) = 0.0562 : bkn(1) = 0.0576 : bkn(2) = 0.058 : bkn(3) = 0.0577 : bkn(4) = 0.0569 : bkn(5) = 0.0556
			bkv(0) = 0.0332 : bkv(1) = 0.0353 : bkv(2) = 0.0357 : bkv(3) = 0.0376 : bkv(4) = 0.038 : bkv(5) = 0.0382
			bd(0) = 0.0446 : bd(1) = 0.0411 : bd(2) = 0.0372 : bd(3) = 0.0336 : bd(4) = 0.0302 : bd(5) = 0.0276
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxkn = ((qlx / qly) - (j / 10)) / 0.1 * (bkn(i + 1) - bkn(i)) + bkn(i)
					mxkv = ((qlx / qly) - (j / 10)) / 0.1 * (bkv(i + 1) - bkv(i)) + bkv(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					' Reversed placement compared with the Tbr2_Button1 scheme above.
					Text3(2).Text = VB6.Format(mxkn * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxkv * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.15 + 0.5 * qly / 0.15) * 0.35 / 0.15 * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Tb1_0 on Button1 changes the tables. This block writes Text3(1) but not Text3(0), which
		' therefore keeps the 0 from the start of ras.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0216 : ak(1) = 0.0229 : ak(2) = 0.0236 : ak(3) = 0.0239 : ak(4) = 0.0241 : ak(5) = 0.0241
			ad(0) = 0.0194 : ad(1) = 0.0178 : ad(2) = 0.0161 : ad(3) = 0.0145 : ad(4) = 0.0131 : ad(5) = 0.0117
			bk(0) = 0.0502 : bk(1) = 0.0515 : bk(2) = 0.0521 : bk(3) = 0.0522 : bk(4) = 0.0519 : bk(5) = 0.0514
			bd(0) = 0.0588 : bd(1) = 0.0554 : bd(2) = 0.0517 : bd(3) = 0.0477 : bd(4) = 0.0432 : bd(5) = 0.0387
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					' This variant divides by 0.4 and drops the 0.35 / 0.15 factor. With qt = 1,
					' qlx = 3 and qly = 2: 3 / (3.75 + 2.5) = 0.48, which becomes 480.
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.4 + 0.5 * qly / 0.4) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the Tb1_0_Button1 scheme above, selected by Tb1_2 on Button1 with
		' Tbr1_Button5. This block writes Text3(0) instead of Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0216 : ak(1) = 0.0229 : ak(2) = 0.0236 : ak(3) = 0.0239 : ak(4) = 0.0241 : ak(5) = 0.0241
			ad(0) = 0.0194 : ad(1) = 0.0178 : ad(2) = 0.0161 : ad(3) = 0.0145 : ad(4) = 0.0131 : ad(5) = 0.0117
			bk(0) = 0.0502 : bk(1) = 0.0515 : bk(2) = 0.0521 : bk(3) = 0.0522 : bk(4) = 0.0519 : bk(5) = 0.0514
			bd(0) = 0.0588 : bd(1) = 0.0554 : bd(2) = 0.0517 : bd(3) = 0.0477 : bd(4) = 0.0432 : bd(5) = 0.0387
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					' Text3(1) is left at 0 here, so the result sits in Text3(0) only.
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.4 + 0.5 * qly / 0.4) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		sys9 = sys8
		' Tb1_1 on Button1 with Tbr2_Button1. Text3(2) is not written and keeps its 0, while mx
		' fills both Text3(0) and Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0194 : ak(1) = 0.0211 : ak(2) = 0.0228 : ak(3) = 0.0243 : ak(4) = 0.0257 : ak(5) = 0.0271
			ad(0) = 0.0216 : ad(1) = 0.0198 : ad(2) = 0.0178 : ad(3) = 0.0153 : ad(4) = 0.0132 : ad(5) = 0.012
			bk(0) = 0.0588 : bk(1) = 0.0614 : bk(2) = 0.0633 : bk(3) = 0.0644 : bk(4) = 0.065 : bk(5) = 0.0652
			bd(0) = 0.0502 : bd(1) = 0.048 : bd(2) = 0.0435 : bd(3) = 0.0418 : bd(4) = 0.0396 : bd(5) = 0.0357
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					' The single mxk goes only to Text3(3).
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.4 + 0.5 * qly / 0.4) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the Tb1_1_Button1 scheme, selected by Tb1_3 on Button1 with Tbr2_Button2.
		' mxk lands in Text3(2), and Text3(3) stays 0.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0194 : ak(1) = 0.0211 : ak(2) = 0.0228 : ak(3) = 0.0243 : ak(4) = 0.0257 : ak(5) = 0.0271
			ad(0) = 0.0216 : ad(1) = 0.0198 : ad(2) = 0.0178 : ad(3) = 0.0153 : ad(4) = 0.0132 : ad(5) = 0.012
			bk(0) = 0.0588 : bk(1) = 0.0614 : bk(2) = 0.0633 : bk(3) = 0.0644 : bk(4) = 0.065 : bk(5) = 0.0652
			bd(0) = 0.0502 : bd(1) = 0.048 : bd(2) = 0.0435 : bd(3) = 0.0418 : bd(4) = 0.0396 : bd(5) = 0.0357
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					' Mirrors the Text3(3) write of the Tb1_1_Button1 scheme.
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (0.5 * qlx / 0.4 + 0.5 * qly / 0.4) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Tb1_0 on Button3 with Tbr1_Button5. This block writes Text3(1) but not Text3(0), and
		' uses the plain Text3(7) formula.
		If __Tb1_0_Button3.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0718 : ak(1) = 0.0672 : ak(2) = 0.0634 : ak(3) = 0.0598 : ak(4) = 0.0565 : ak(5) = 0.053
			ad(0) = 0.0042 : ad(1) = 0.0037 : ad(2) = 0.0031 : ad(3) = 0.0025 : ad(4) = 0.0019 : ad(5) = 0.0012
			bk(0) = 0.1412 : bk(1) = 0.1308 : bk(2) = 0.1222 : bk(3) = 0.1143 : bk(4) = 0.1069 : bk(5) = 0.1003
			bd(0) = 0.0422 : bd(1) = 0.035 : bd(2) = 0.029 : bd(3) = 0.024 : bd(4) = 0.02 : bd(5) = 0.0168
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					' The plain variant: y1p1 / (qlx + qly) * 1000. With qt = 1, qlx = 3 and qly =
					' 2 this is 3 / 5 * 1000 = 600.
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If (qlx > 3000 Or qly > 3000) And dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99) Then GoTo NoTreug
		' Same tables as the Tb1_0_Button3 scheme, selected by Tb1_2 on Button3 with Tbr1_Button4.
		' mx goes to Text3(0), and Text3(1) stays 0.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0718 : ak(1) = 0.0672 : ak(2) = 0.0634 : ak(3) = 0.0598 : ak(4) = 0.0565 : ak(5) = 0.053
			ad(0) = 0.0042 : ad(1) = 0.0037 : ad(2) = 0.0031 : ad(3) = 0.0025 : ad(4) = 0.0019 : ad(5) = 0.0012
			bk(0) = 0.1412 : bk(1) = 0.1308 : bk(2) = 0.1222 : bk(3) = 0.1143 : bk(4) = 0.1069 : bk(5) = 0.1003
			bd(0) = 0.0422 : bd(1) = 0.035 : bd(2) = 0.029 : bd(3) = 0.024 : bd(4) = 0.02 : bd(5) = 0.0168
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If (qlx > 3000 Or qly > 3000) And dsysss <> Val(sys999) And dsysss + 1 <> Val(sys999) And dsysss - 1 <> Val(sys999) Then GoTo NoRaspred
		' Tb1_1 on Button3 with Tbr2_Button2. Text3(2) is not written, and mx fills both Text3(0)
		' and Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0042 : ak(1) = 0.0047 : ak(2) = 0.0053 : ak(3) = 0.0057 : ak(4) = 0.006 : ak(5) = 0.0063
			ad(0) = 0.0718 : ad(1) = 0.0758 : ad(2) = 0.079 : ad(3) = 0.081 : ad(4) = 0.0826 : ad(5) = 0.0828
			bk(0) = 0.0422 : bk(1) = 0.0509 : bk(2) = 0.06 : bk(3) = 0.0692 : bk(4) = 0.0785 : bk(5) = 0.0876
			bd(0) = 0.1412 : bd(1) = 0.151 : bd(2) = 0.16 : bd(3) = 0.1675 : bd(4) = 0.174 : bd(5) = 0.179
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If dsys5 <> 5 Then GoTo NoTreug
		' Same tables as the Tb1_1_Button3 scheme, selected by Tb1_3 on Button3 with Tbr2_Button1.
		' mxk lands in Text3(2) instead of Text3(3).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button3.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qlx / qly > 1.5 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 1.5 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			ak(0) = 0.0042 : ak(1) = 0.0047 : ak(2) = 0.0053 : ak(3) = 0.0057 : ak(4) = 0.006 : ak(5) = 0.0063
			ad(0) = 0.0718 : ad(1) = 0.0758 : ad(2) = 0.079 : ad(3) = 0.081 : ad(4) = 0.0826 : ad(5) = 0.0828
			bk(0) = 0.0422 : bk(1) = 0.0509 : bk(2) = 0.06 : bk(3) = 0.0692 : bk(4) = 0.0785 : bk(5) = 0.0876
			bd(0) = 0.1412 : bd(1) = 0.151 : bd(2) = 0.16 : bd(3) = 0.1675 : bd(4) = 0.174 : bd(5) = 0.179
			i = -1
			For j = 10 To 14
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + 1) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qlx / qly) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * y1p1 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * y1p1 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * y1p1 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * y1p1 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If syscheck = "" Then GoTo NoRaspred
		
		' From here the Tb1 groups mix Button1 and Button3 patterns. These schemes use Ly/Lx as
		' the table axis, from 0.3 to 1.0, so the check is a lower limit. A plate with Ly > Lx
		' matches no interval, so krt stays unchanged.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			' Eight entries, one for each Ly/Lx of 0.3, 0.4, ... 1.0. Only zz and vxk are
			' computed, so only Text3(4), Text3(5) and Text3(7) get values.
			ak(0) = 0.0045 : ak(1) = 0.0071 : ak(2) = 0.0094 : ak(3) = 0.0111 : ak(4) = 0.0123 : ak(5) = 0.0131 : ak(6) = 0.0134 : ak(7) = 0.0133
			ad(0) = 0.0086 : ad(1) = 0.0138 : ad(2) = 0.019 : ad(3) = 0.0234 : ad(4) = 0.0271 : ad(5) = 0.0297 : ad(6) = 0.0313 : ad(7) = 0.0327
			
			i = -1
			' Moves an exact ratio of 1.0 into the last interval [0.9, 1.0); without this it would
			' match none. qly1 stays changed for the blocks after this one, where qlx / qly1 is
			' then just above 1.0, which still lies in their first interval.
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			' j = 3 to 9 with i = 0 to 6 tests the intervals [0.3, 0.4) up to [0.9, 1.0).
			For j = 3 To 9
				i = i + 1
				' Example: qlx = 4 and qly = 3 give 0.75, which matches j = 7 with i = 4. Then t =
				' (0.75 - 0.7) / 0.1 = 0.5, and zz = 0.0123 + 0.5 * 0.0008 = 0.0127.
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					
					y1p1 = qt * qlx * qly / 2
					' These schemes scale by qt * qlx^2 instead of y1p1. With qt = 1 and qlx = 4,
					' zz = 0.0127 gives 0.0127 * 16 * 100000 = 20320 in Text3(5).
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If dsys4 <> 4 Or dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2 Then GoTo NoTreug
		' Same tables and outputs as the previous Ly/Lx scheme, for the button pattern Tb1_0,
		' Tb1_1 and Tb1_2 on Button1 with Tb1_3 on Button3 and Tbr2_Button2.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button3.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0045 : ak(1) = 0.0071 : ak(2) = 0.0094 : ak(3) = 0.0111 : ak(4) = 0.0123 : ak(5) = 0.0131 : ak(6) = 0.0134 : ak(7) = 0.0133
			ad(0) = 0.0086 : ad(1) = 0.0138 : ad(2) = 0.019 : ad(3) = 0.0234 : ad(4) = 0.0271 : ad(5) = 0.0297 : ad(6) = 0.0313 : ad(7) = 0.0327
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5 Then GoTo NoRaspred
		' Schemes of this kind accept Lx/Ly up to 2.0 and use a coarser axis of 1.0, 1.2, 1.5 and
		' 2.0. Ratios below 1.0 match no interval.
		If __Tb1_0_Button3.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			' Four entries per table, at Lx/Ly of 1.0, 1.2, 1.5 and 2.0.
			ak(0) = 0.0327 : ak(1) = 0.0351 : ak(2) = 0.0424 : ak(3) = 0.051
			ad(0) = 0.0133 : ad(1) = 0.0126 : ad(2) = 0.0106 : ad(3) = 0.007
			i = -1
			' Moves an exact 2.0 into the last interval [1.5, 2.0). If an exact 1.5 had already
			' been nudged at the start of ras, it falls in [1.2, 1.5) with t = (1.5 - 1.2) / 0.3 =
			' 1, which gives the same entry.
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			' The loop visits j = 10 (k = 0.2), then j = 12 (k = 0.3), then j = 14, which is
			' forced to 15 (k = 0.5). The next step makes j 17, which ends the loop, so i takes
			' the values 0, 1 and 2.
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					' Changing the loop variable inside the body is what produces the last
					' interval start of 1.5 and ends the loop after three passes.
					j = 15
					k = 0.5
				End If
				i = i + 1
				' Upper bounds are (10 + 2) / 10 = 1.2, (12 + 3) / 10 = 1.5 and (15 + 5) / 10 =
				' 2.0, so the intervals join without gaps.
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					' Interpolation divides by the interval width k. Example: Lx = 7000 and Ly =
					' 4000 give 1.75, so j = 15 and t = 0.25 / 0.5 = 0.5, and zz = 0.0424 + 0.5 *
					' 0.0086 = 0.0467.
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					
					y1p1 = qt * qlx * qly / 2
					' Scaled by qt * qly^2. With qt = 1 and qly = 4, vxk = 0.0088 gives 14080 in
					' Text3(4), and zz = 0.0467 gives 74720 in Text3(5).
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If dsys4 <> 4 Or dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2 Then GoTo NoTreug
		' Same tables and outputs as the previous Lx/Ly <= 2.0 scheme, for Tb1_2 on Button3 with
		' the other groups on Button1 and Tbr1_Button5.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button1.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0327 : ak(1) = 0.0351 : ak(2) = 0.0424 : ak(3) = 0.051
			ad(0) = 0.0133 : ad(1) = 0.0126 : ad(2) = 0.0106 : ad(3) = 0.007
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		If dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5 Then GoTo NoRaspred
		' Ly/Lx scheme with a third table bk, whose result goes to Text3(3) scaled by qly^2 rather
		' than qlx^2.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			' The first two zz coefficients are 0, so for Ly/Lx between 0.3 and 0.4 Text3(5) comes
			' out as 0.
			ak(0) = 0 : ak(1) = 0 : ak(2) = 0.0018 : ak(3) = 0.0038 : ak(4) = 0.0058 : ak(5) = 0.0078 : ak(6) = 0.0094 : ak(7) = 0.0108
			ad(0) = 0.0015 : ad(1) = 0.0041 : ad(2) = 0.0077 : ad(3) = 0.0122 : ad(4) = 0.0162 : ad(5) = 0.02 : ad(6) = 0.0229 : ad(7) = 0.0251
			bk(0) = 0.1504 : bk(1) = 0.1342 : bk(2) = 0.1158 : bk(3) = 0.1003 : bk(4) = 0.0864 : bk(5) = 0.0746 : bk(6) = 0.0655 : bk(7) = 0.0574
			
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qly / qlx) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					' This block alone fills Text3(3); the pattern with Tb1_3 on Button3 below
					' fills Text3(2) with the same value.
					Text3(3).Text = VB6.Format(mxk * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the scheme above. mxk goes to Text3(2) instead of Text3(3).
		If __Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button3.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0 : ak(1) = 0 : ak(2) = 0.0018 : ak(3) = 0.0038 : ak(4) = 0.0058 : ak(5) = 0.0078 : ak(6) = 0.0094 : ak(7) = 0.0108
			ad(0) = 0.0015 : ad(1) = 0.0041 : ad(2) = 0.0077 : ad(3) = 0.0122 : ad(4) = 0.0162 : ad(5) = 0.02 : ad(6) = 0.0229 : ad(7) = 0.0251
			bk(0) = 0.1504 : bk(1) = 0.1342 : bk(2) = 0.1158 : bk(3) = 0.1003 : bk(4) = 0.0864 : bk(5) = 0.0746 : bk(6) = 0.0655 : bk(7) = 0.0574
			
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qly / qlx) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Lx/Ly <= 2.0 scheme with a bd column. Its mx is scaled by qlx^2, while the other two
		' results are scaled by qly^2.
		If __Tb1_0_Button3.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0251 : ak(1) = 0.0288 : ak(2) = 0.0336 : ak(3) = 0.0449
			ad(0) = 0.0108 : ad(1) = 0.0117 : ad(2) = 0.012 : ad(3) = 0.0092
			' This bd column falls from 0.0574 to 0.0212 as Lx/Ly grows from 1.0 to 2.0.
			bd(0) = 0.0574 : bd(1) = 0.0451 : bd(2) = 0.033 : bd(3) = 0.0212
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / k * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					' Only Text3(1) receives mx; Text3(0) stays 0.
					Text3(1).Text = VB6.Format(mx * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the Tb1_0_Button3 scheme above; here mx goes to Text3(0) instead of
		' Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button1.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0251 : ak(1) = 0.0288 : ak(2) = 0.0336 : ak(3) = 0.0449
			ad(0) = 0.0108 : ad(1) = 0.0117 : ad(2) = 0.012 : ad(3) = 0.0092
			bd(0) = 0.0574 : bd(1) = 0.0451 : bd(2) = 0.033 : bd(3) = 0.0212
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qlx / qly) - (j / 10)) / k * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Ly/Lx scheme whose bd result fills both Text3(0) and Text3(1), scaled by qly^2.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0044 : ak(1) = 0.0067 : ak(2) = 0.0077 : ak(3) = 0.0079 : ak(4) = 0.0078 : ak(5) = 0.0076 : ak(6) = 0.007 : ak(7) = 0.0063
			ad(0) = 0.0073 : ad(1) = 0.0099 : ad(2) = 0.0115 : ad(3) = 0.0119 : ad(4) = 0.0118 : ad(5) = 0.0131 : ad(6) = 0.0145 : ad(7) = 0.0158
			bd(0) = 0.0212 : bd(1) = 0.0227 : bd(2) = 0.0228 : bd(3) = 0.0262 : bd(4) = 0.0294 : bd(5) = 0.0322 : bd(6) = 0.0344 : bd(7) = 0.0365
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qly / qlx) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					' Both fields get the same value; Text3(2) and Text3(3) stay 0 in this scheme.
					Text3(1).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables and outputs as the scheme just above, for the pattern with Tb1_3 on Button3
		' and Tbr2_Button2.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button3.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0044 : ak(1) = 0.0067 : ak(2) = 0.0077 : ak(3) = 0.0079 : ak(4) = 0.0078 : ak(5) = 0.0076 : ak(6) = 0.007 : ak(7) = 0.0063
			ad(0) = 0.0073 : ad(1) = 0.0099 : ad(2) = 0.0115 : ad(3) = 0.0119 : ad(4) = 0.0118 : ad(5) = 0.0131 : ad(6) = 0.0145 : ad(7) = 0.0158
			bd(0) = 0.0212 : bd(1) = 0.0227 : bd(2) = 0.0228 : bd(3) = 0.0262 : bd(4) = 0.0294 : bd(5) = 0.0322 : bd(6) = 0.0344 : bd(7) = 0.0365
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qly / qlx) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Lx/Ly <= 2.0 scheme whose bk result fills both Text3(2) and Text3(3), scaled by qlx^2.
		If __Tb1_0_Button3.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0158 : ak(1) = 0.018 : ak(2) = 0.0198 : ak(3) = 0.0208
			ad(0) = 0.0063 : ad(1) = 0.005 : ad(2) = 0.0031 : ad(3) = 0.0009
			bk(0) = 0.0365 : bk(1) = 0.0393 : bk(2) = 0.0414 : bk(3) = 0.0425
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / k * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables and outputs as the scheme just above, for Tb1_0 on Button1 with Tb1_2 on
		' Button3 and Tbr1_Button5.
		If __Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0158 : ak(1) = 0.018 : ak(2) = 0.0198 : ak(3) = 0.0208
			ad(0) = 0.0063 : ad(1) = 0.005 : ad(2) = 0.0031 : ad(3) = 0.0009
			bk(0) = 0.0365 : bk(1) = 0.0393 : bk(2) = 0.0414 : bk(3) = 0.0425
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / k * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Ly/Lx scheme with four tables. bk goes to Text3(3), bd fills both Text3(0) and Text3(1),
		' all three scaled by qly^2.
		If __Tb1_0_Button2.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr2_Button1.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0 : ak(1) = 0.0001 : ak(2) = 0.0015 : ak(3) = 0.0033 : ak(4) = 0.0049 : ak(5) = 0.0064 : ak(6) = 0.0073 : ak(7) = 0.0073
			ad(0) = 0.0024 : ad(1) = 0.0048 : ad(2) = 0.0068 : ad(3) = 0.0083 : ad(4) = 0.0092 : ad(5) = 0.0099 : ad(6) = 0.0108 : ad(7) = 0.0118
			bd(0) = 0.0083 : bd(1) = 0.0131 : bd(2) = 0.0158 : bd(3) = 0.0166 : bd(4) = 0.0202 : bd(5) = 0.0241 : bd(6) = 0.0272 : bd(7) = 0.0301
			' bk falls from 0.1369 to 0.0345 across Ly/Lx of 0.3 to 1.0, while bd rises.
			bk(0) = 0.1369 : bk(1) = 0.1147 : bk(2) = 0.0996 : bk(3) = 0.0728 : bk(4) = 0.0565 : bk(5) = 0.0453 : bk(6) = 0.039 : bk(7) = 0.0345
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qly / qlx) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qly / qlx) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * qt * qly ^ 2 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the scheme above; mxk lands in Text3(2) instead of Text3(3).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button3.Checked And _Tbr2_Button2.Checked And qt > 0 Then
			If qly / qlx < 0.3 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Ly/Lx >= 0.3 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0 : ak(1) = 0.0001 : ak(2) = 0.0015 : ak(3) = 0.0033 : ak(4) = 0.0049 : ak(5) = 0.0064 : ak(6) = 0.0073 : ak(7) = 0.0073
			ad(0) = 0.0024 : ad(1) = 0.0048 : ad(2) = 0.0068 : ad(3) = 0.0083 : ad(4) = 0.0092 : ad(5) = 0.0099 : ad(6) = 0.0108 : ad(7) = 0.0118
			bd(0) = 0.0083 : bd(1) = 0.0131 : bd(2) = 0.0158 : bd(3) = 0.0166 : bd(4) = 0.0202 : bd(5) = 0.0241 : bd(6) = 0.0272 : bd(7) = 0.0301
			bk(0) = 0.1369 : bk(1) = 0.1147 : bk(2) = 0.0996 : bk(3) = 0.0728 : bk(4) = 0.0565 : bk(5) = 0.0453 : bk(6) = 0.039 : bk(7) = 0.0345
			
			i = -1
			If (qly / qlx) = 1 Then qly1 = qly - 0.001
			For j = 3 To 9
				i = i + 1
				If qly1 / qlx >= j / 10 And qly1 / qlx < (j + 1) / 10 Then
					zz = ((qly / qlx) - (j / 10)) / 0.1 * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qly / qlx) - (j / 10)) / 0.1 * (ad(i + 1) - ad(i)) + ad(i)
					mx = ((qly / qlx) - (j / 10)) / 0.1 * (bd(i + 1) - bd(i)) + bd(i)
					mxk = ((qly / qlx) - (j / 10)) / 0.1 * (bk(i + 1) - bk(i)) + bk(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qlx ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qlx ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qly ^ 2 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qly ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Lx/Ly <= 2.0 scheme with four tables. mxk fills Text3(2) and Text3(3), and mx goes to
		' Text3(1), all scaled by qlx^2.
		If __Tb1_0_Button3.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button4.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0118 : ak(1) = 0.0138 : ak(2) = 0.0162 : ak(3) = 0.0188
			ad(0) = 0.0073 : ad(1) = 0.0066 : ad(2) = 0.0044 : ad(3) = 0.002
			bk(0) = 0.0301 : bk(1) = 0.0347 : bk(2) = 0.0382 : bk(3) = 0.0412
			bd(0) = 0.0345 : bd(1) = 0.026 : bd(2) = 0.0182 : bd(3) = 0.0112
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / k * (bk(i + 1) - bk(i)) + bk(i)
					mx = ((qlx / qly) - (j / 10)) / k * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(1).Text = VB6.Format(mx * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Same tables as the scheme above; mx goes to Text3(0) instead of Text3(1).
		If __Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button2.Checked And _Tbr1_Button5.Checked And qt > 0 Then
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при треугольной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				Exit Sub
			End If
			
			ak(0) = 0.0118 : ak(1) = 0.0138 : ak(2) = 0.0162 : ak(3) = 0.0188
			ad(0) = 0.0073 : ad(1) = 0.0066 : ad(2) = 0.0044 : ad(3) = 0.002
			bk(0) = 0.0301 : bk(1) = 0.0347 : bk(2) = 0.0382 : bk(3) = 0.0412
			bd(0) = 0.0345 : bd(1) = 0.026 : bd(2) = 0.0182 : bd(3) = 0.0112
			
			i = -1
			If (qlx / qly) = 2 Then qly1 = qly + 0.001
			For j = 10 To 15 Step 2
				If j = 10 Then k = 0.2
				If j = 12 Then k = 0.3
				If j = 14 Then
					j = 15
					k = 0.5
				End If
				i = i + 1
				If qlx / qly1 >= j / 10 And qlx / qly1 < (j + (k * 10)) / 10 Then
					zz = ((qlx / qly) - (j / 10)) / k * (ak(i + 1) - ak(i)) + ak(i)
					vxk = ((qlx / qly) - (j / 10)) / k * (ad(i + 1) - ad(i)) + ad(i)
					mxk = ((qlx / qly) - (j / 10)) / k * (bk(i + 1) - bk(i)) + bk(i)
					mx = ((qlx / qly) - (j / 10)) / k * (bd(i + 1) - bd(i)) + bd(i)
					
					y1p1 = qt * qlx * qly / 2
					Text3(4).Text = VB6.Format(vxk * qt * qly ^ 2 * 100000, "0")
					Text3(5).Text = VB6.Format(zz * qt * qly ^ 2 * 100000, "0")
					Text3(2).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(3).Text = VB6.Format(mxk * qt * qlx ^ 2 * 100000, "0")
					Text3(0).Text = VB6.Format(mx * qt * qlx ^ 2 * 100000, "0")
					Text3(7).Text = VB6.Format(y1p1 / (qlx + qly) * 1000, "0")
					
					krt = krt + 1
				End If
			Next 
		End If
		
		' Must come after all triangular blocks and before raspr, so that the values kept are the
		' triangular ones alone. momtre1 later subtracts them to isolate the uniform part.
		Call momtre()
		' Cleared before raspr so that the check below reacts only to this run. An exit there
		' leaves the buttons disabled and skips momtre1 and the status message.
		ifix = 0
		
		' A triangular load that no block accepted skips raspr and the button checks and goes
		' straight to momtre1 and the error message. krt is 0 in that case, so the closing check
		' reports the scheme as unsupported.
		If qt <> 0 And krt = 0 Then GoTo NoMomRaspr
		
		' Called only for a nonzero uniform load, which may include the Ch2 addition. With qr = 0,
		' krr keeps the 1 set earlier.
		If qr <> 0 Then Call raspr()
		
		If ifix = 1 Then Exit Sub
		
		' Command1 becomes usable when any of Text3(0), Text3(1) or Text3(4) is nonzero; momtre1's
		' summary maps these fields to the MX moments.
		If Val(Text3(4).Text) = 0 And Val(Text3(0).Text) = 0 And Val(Text3(1).Text) = 0 Then
			Command1.Enabled = False
		Else
			Command1.Enabled = True
		End If
		
		' Command2 follows Text3(2), Text3(3) and Text3(5), the MY fields in momtre1's mapping.
		If Val(Text3(2).Text) = 0 And Val(Text3(3).Text) = 0 And Val(Text3(5).Text) = 0 Then
			Command2.Enabled = False
		Else
			Command2.Enabled = True
		End If
		
		' Command3 depends on Text3(7) alone.
		If Val(Text3(7).Text) = 0 Then
			Command3.Enabled = False
		Else
			Command3.Enabled = True
		End If
		
NoMomRaspr:
		' Reached both after the normal path and from the jump for an unmatched triangular scheme.
		' In the second case momtr and Text3 hold the same values, so only the triangular share
		' contributes.
		Call momtre1()
		
		' Both warnings can show in one run. The results shown are those of the last matching
		' block, since later blocks overwrite earlier ones.
		If krr > 1 Then MsgBox("Внимание ! Схемы на равнораспределенную нагрузку продублированы !", MsgBoxStyle.Critical, "Ошибка")
		If krt > 1 Then MsgBox("Внимание ! Схемы на треугольную нагрузку продублированы !", MsgBoxStyle.Critical, "Ошибка")
		
		' A count of 0 on either load means some given load found no scheme. Because krt and krr
		' were set to 1 for absent loads, this fires only for a load that was given.
		If krt = 0 Or krr = 0 Then
			Label9.Text = "Данная схема при заданном загружении расчетом не предусмотрена !"
			Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
			Image2.Visible = True
			Image1.Visible = False
			Timer2.Enabled = True
		Else
			' On success Timer2 is stopped, Label9 turns navy and Image1 replaces Image2, which
			' reverses every error path.
			Timer2.Enabled = False
			Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
			Label9.Text = "Моменты взяты из таблиц книги Улицкого И.И. 'Железобетонные конструкции'"
			Image2.Visible = False
			Image1.Visible = True
		End If
		
	End Sub
	
	' Moments of the triangular load alone, kept by momtre for momtre1.
	Dim momtr(5) As Double
	
	''' <summary>
	''' Runs when the triangular-load blocks of ras are done and before raspr adds the uniform load:
	''' Text3(0) to Text3(5) then hold the moments of the triangular load alone, which are kept.
	''' </summary>
	Private Sub momtre()
		Dim j As Short
		' Val reads back the rounded, 100000-scaled integer text, so the kept moments carry the
		' same scaling and rounding as the displayed ones.
		For j = 0 To 5
			momtr(j) = Val(Text3(j).Text)
		Next j
	End Sub
	
	''' <summary>
	''' Writes the long-term parts of the moments that balka reads with them (mxras, myras, the
	''' deflection): text3_15, text3_16 for MXоп1, MXоп2 (Text3(0), Text3(1)), text3_17, text3_18 for
	''' MYоп1, MYоп2 (Text3(2), Text3(3)), text3_13, text3_14 for MXпр, MYпр (Text3(4), Text3(5)). The
	''' triangular load counts with its long-term share Text3(11), the uniform load with Text3(12);
	''' the self-weight that Ch2 adds to qr is permanent and counts whole. Example: only a uniform
	''' load with share 0.7 and MXпр = 89100 give 62370.
	''' </summary>
	Private Sub momtre1()
		Dim j As Short
		Dim kr As Double
		Dim dl(5) As Double
		' Starting share for the uniform part. It stays as read from Text3(12) when qr is 0, since
		' the uniform part of each moment is then 0 anyway.
		kr = Val(Text3(12).Text)
		' Blends the share so that only the Text3(9) portion of qr is reduced. Example: Text3(9) =
		' 5, share 0.7 and a Ch2 addition of 1 give qr = 6, so kr = (3.5 + 1) / 6 = 0.75.
		If qr <> 0 Then kr = (Val(Text3(9).Text) * kr + qr - Val(Text3(9).Text)) / qr
		For j = 0 To 5
			' Text3(j) minus momtr(j) is the part raspr added. Example: momtr = 1000 with
			' Text3(11) = 0.5, Text3(j) = 4000 and kr = 0.75 give 500 + 3000 * 0.75 = 2750.
			dl(j) = momtr(j) * Val(Text3(11).Text) + (Val(Text3(j).Text) - momtr(j)) * kr
		Next j
		' Output order follows dl: indices 0 to 3 go to text3_15 to text3_18, and indices 4 and 5
		' go to text3_13 and text3_14, each rounded to a whole number.
		text3_15.Text = VB6.Format(dl(0), "0")
		text3_16.Text = VB6.Format(dl(1), "0")
		text3_17.Text = VB6.Format(dl(2), "0")
		text3_18.Text = VB6.Format(dl(3), "0")
		text3_13.Text = VB6.Format(dl(4), "0")
		text3_14.Text = VB6.Format(dl(5), "0")
	End Sub
End Class
End Namespace
