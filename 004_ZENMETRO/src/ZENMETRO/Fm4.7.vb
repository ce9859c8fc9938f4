' Adds distributed-load results to the Text3 result boxes of the Fm4 form, using the span ratio
' qlx/qly and one of five sets of coefficient tables. The set is chosen by which of the four
' __Tb1_n toolbar buttons are checked. Each branch first rejects ratios above 2 by showing a red
' warning in Label9, swapping Image1 for Image2, enabling Timer2 and setting ifix to 1, and then
' jumps to the end. Otherwise it loads the form-level arrays ak, ad, bk and bd, finds the
' 0.05-wide ratio interval, and interpolates between neighbouring entries. It then adds the scaled
' values onto whatever the text boxes already hold and counts each hit in krr.
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The four arrays hold 21 entries each, and index n stands for a ratio of 1.00 + 0.05*n, so
	''' index 20 is 2.00. The method returns no value: the text boxes, krr and ifix are its only
	''' outputs. Calling it twice adds the same contribution twice, because every write is
	''' Val(current text) plus the new amount.
	''' </summary>
	Private Sub raspr1()
		Dim i As Short
		Dim im As Short
		Dim qq As Double
		Dim qqpod As Double
		Dim qm1 As Double
		Dim qm As Double
		Dim pp As Double
		
		' First scheme: button 0 uses Button1 and buttons 1 to 3 use Button2; it writes qm1 into
		' Text3(1) only.
		If __Tb1_0_Button1.Checked = True And __Tb1_1_Button2.Checked = True And __Tb1_2_Button2.Checked = True And __Tb1_3_Button2.Checked = True Then
			'Распределенная нагрузка
			
			If qlx / qly > 2 Then
				' Ratios above 2 lie past the last table entry, so the method reports the error
				' instead of extrapolating.
				Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				ifix = 1
				' Leaves the method without touching Text3, so none of the later branches run
				' either.
				GoTo 130
			End If
			' This table set is reused unchanged by the second branch; only the boxes it writes to
			' differ.
			ak(0) = 0.0226
			ak(1) = 0.0231
			ak(2) = 0.0234
			ak(3) = 0.0236
			ak(4) = 0.0236
			ak(5) = 0.0236
			ak(6) = 0.0235
			ak(7) = 0.0233
			ak(8) = 0.023
			ak(9) = 0.0228
			ak(10) = 0.0225
			ak(11) = 0.0221
			ak(12) = 0.0218
			ak(13) = 0.0214
			ak(14) = 0.021
			ak(15) = 0.0206
			ak(16) = 0.0203
			ak(17) = 0.02
			ak(18) = 0.0196
			ak(19) = 0.0192
			ak(20) = 0.0189
			ad(0) = 0.0198
			ad(1) = 0.0184
			ad(2) = 0.0169
			ad(3) = 0.0154
			ad(4) = 0.0142
			ad(5) = 0.0132
			ad(6) = 0.012
			ad(7) = 0.011
			ad(8) = 0.0102
			ad(9) = 0.0094
			ad(10) = 0.0086
			ad(11) = 0.0079
			ad(12) = 0.0073
			ad(13) = 0.0067
			ad(14) = 0.0062
			ad(15) = 0.0058
			ad(16) = 0.0054
			ad(17) = 0.005
			ad(18) = 0.0046
			ad(19) = 0.0043
			ad(20) = 0.004
			bk(0) = 0.0556
			bk(1) = 0.056
			bk(2) = 0.0565
			bk(3) = 0.0564
			bk(4) = 0.056
			bk(5) = 0.0552
			bk(6) = 0.0545
			bk(7) = 0.0536
			bk(8) = 0.0526
			bk(9) = 0.0516
			bk(10) = 0.0506
			bk(11) = 0.0495
			bk(12) = 0.0484
			bk(13) = 0.0473
			bk(14) = 0.0462
			bk(15) = 0.0452
			bk(16) = 0.0442
			bk(17) = 0.0432
			bk(18) = 0.0422
			bk(19) = 0.0413
			bk(20) = 0.0404
			bd(0) = 0.0417
			bd(1) = 0.0385
			bd(2) = 0.035
			bd(3) = 0.0319
			bd(4) = 0.0292
			bd(5) = 0.0267
			bd(6) = 0.0242
			bd(7) = 0.0222
			bd(8) = 0.0202
			bd(9) = 0.0185
			bd(10) = 0.0169
			bd(11) = 0.0155
			bd(12) = 0.0142
			bd(13) = 0.0131
			bd(14) = 0.012
			bd(15) = 0.0112
			bd(16) = 0.0102
			bd(17) = 0.0095
			bd(18) = 0.0088
			bd(19) = 0.0082
			bd(20) = 0.0076
			
			' im starts at -1 so that the first pass of the loop, at i = 100, uses index 0; after
			' that im always equals (i - 100) / 5.
			im = -1
			' At exactly 2.00 the ratio would fail every half-open interval test, because the last
			' interval is [1.95, 2.00). Nudging qly1 up pushes the ratio just below 2 so it lands
			' in that interval. The interpolation itself uses qlx/qly, so t = (2 - 1.95)/0.05 = 1
			' and the result is exactly entry 20.
			If qlx / qly = 2 Then
				qly1 = qly + 0.001
			End If
			' i runs 100, 105 … 195, which is 20 passes, so im + 1 never exceeds 20. A ratio below
			' 1.00 matches no interval, and then nothing is added and krr is unchanged.
			i = 100
			Do 
				im = im + 1
				' The intervals do not overlap, so at most one pass of the loop does any work. The
				' test uses qly1 while the interpolation below uses qly.
				If (qlx / qly1 >= i / 100 And qlx / qly1 < (i + 5) / 100) Then
					' Linear interpolation with t = (ratio - i/100)/0.05. For a ratio of 1.52 the
					' hit is at i = 150 and im = 10, so t = 0.4 and qqpod = 0.0225 + 0.4*(0.0221 -
					' 0.0225) = 0.02234.
					qqpod = (qlx / qly - i / 100) / 0.05 * (ak(im + 1) - ak(im)) + ak(im)
					qq = (qlx / qly - i / 100) / 0.05 * (ad(im + 1) - ad(im)) + ad(im)
					qm = (qlx / qly - i / 100) / 0.05 * (bk(im + 1) - bk(im)) + bk(im)
					qm1 = (qlx / qly - i / 100) / 0.05 * (bd(im + 1) - bd(im)) + bd(im)
					' pp is qr multiplied by both spans. Every coefficient below is scaled by it,
					' and the moment-type results are then multiplied by 100000 before rounding.
					pp = qr * qlx * qly
					' Format "0" rounds to a whole number, so each box stores an integer string.
					' Val of an empty box gives 0, so the first addition starts from zero.
					Text3(4).Text = VB6.Format(Val(Text3(4).Text) + qq * pp * 100000, "0")
					Text3(5).Text = VB6.Format(Val(Text3(5).Text) + qqpod * pp * 100000, "0")
					
					Text3(2).Text = VB6.Format(Val(Text3(2).Text) + qm * pp * 100000, "0")
					' In this scheme the same bk-based value qm is added to both Text3(2) and
					' Text3(3).
					Text3(3).Text = VB6.Format(Val(Text3(3).Text) + qm * pp * 100000, "0")
					
					Text3(1).Text = VB6.Format(Val(Text3(1).Text) + qm1 * pp * 100000, "0")
					' The divisor weights qly by 1.6 and qlx by 2. With qr = 10, qlx = 6 and qly =
					' 4, pp = 240 and the divisor is 18.4, so 240/18.4*1000 ≈ 13043 is added.
					Text3(7).Text = VB6.Format(Val(Text3(7).Text) + pp / (1.6 * qly + 2 * qlx) * 1000, "0")
					' krr counts successful interpolations across calls; it is not reset here.
					krr = krr + 1
				End If
				
				i = i + 5
			Loop Until i > 195
		End If
		
		' Second scheme: button 2 uses Button1 and the other buttons use Button2. The tables match
		' the first scheme, but qm1 goes to Text3(0) instead of Text3(1).
		If __Tb1_0_Button2.Checked = True And __Tb1_1_Button2.Checked = True And __Tb1_2_Button1.Checked = True And __Tb1_3_Button2.Checked = True Then
			'Распределенная нагрузка
			
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				ifix = 1
				GoTo 130
			End If
			ak(0) = 0.0226
			ak(1) = 0.0231
			ak(2) = 0.0234
			ak(3) = 0.0236
			ak(4) = 0.0236
			ak(5) = 0.0236
			ak(6) = 0.0235
			ak(7) = 0.0233
			ak(8) = 0.023
			ak(9) = 0.0228
			ak(10) = 0.0225
			ak(11) = 0.0221
			ak(12) = 0.0218
			ak(13) = 0.0214
			ak(14) = 0.021
			ak(15) = 0.0206
			ak(16) = 0.0203
			ak(17) = 0.02
			ak(18) = 0.0196
			ak(19) = 0.0192
			ak(20) = 0.0189
			ad(0) = 0.0198
			ad(1) = 0.0184
			ad(2) = 0.0169
			ad(3) = 0.0154
			ad(4) = 0.0142
			ad(5) = 0.0132
			ad(6) = 0.012
			ad(7) = 0.011
			ad(8) = 0.0102
			ad(9) = 0.0094
			ad(10) = 0.0086
			ad(11) = 0.0079
			ad(12) = 0.0073
			ad(13) = 0.0067
			ad(14) = 0.0062
			ad(15) = 0.0058
			ad(16) = 0.0054
			ad(17) = 0.005
			ad(18) = 0.0046
			ad(19) = 0.0043
			ad(20) = 0.004
			bk(0) = 0.0556
			bk(1) = 0.056
			bk(2) = 0.0565
			bk(3) = 0.0564
			bk(4) = 0.056
			bk(5) = 0.0552
			bk(6) = 0.0545
			bk(7) = 0.0536
			bk(8) = 0.0526
			bk(9) = 0.0516
			bk(10) = 0.0506
			bk(11) = 0.0495
			bk(12) = 0.0484
			bk(13) = 0.0473
			bk(14) = 0.0462
			bk(15) = 0.0452
			bk(16) = 0.0442
			bk(17) = 0.0432
			bk(18) = 0.0422
			bk(19) = 0.0413
			bk(20) = 0.0404
			bd(0) = 0.0417
			bd(1) = 0.0385
			bd(2) = 0.035
			bd(3) = 0.0319
			bd(4) = 0.0292
			bd(5) = 0.0267
			bd(6) = 0.0242
			bd(7) = 0.0222
			bd(8) = 0.0202
			bd(9) = 0.0185
			bd(10) = 0.0169
			bd(11) = 0.0155
			bd(12) = 0.0142
			bd(13) = 0.0131
			bd(14) = 0.012
			bd(15) = 0.0112
			bd(16) = 0.0102
			bd(17) = 0.0095
			bd(18) = 0.0088
			bd(19) = 0.0082
			bd(20) = 0.0076
			
			im = -1
			If qlx / qly = 2 Then
				qly1 = qly + 0.001
			End If
			i = 100
			Do 
				im = im + 1
				If (qlx / qly1 >= i / 100 And qlx / qly1 < (i + 5) / 100) Then
					qqpod = (qlx / qly - i / 100) / 0.05 * (ak(im + 1) - ak(im)) + ak(im)
					qq = (qlx / qly - i / 100) / 0.05 * (ad(im + 1) - ad(im)) + ad(im)
					qm = (qlx / qly - i / 100) / 0.05 * (bk(im + 1) - bk(im)) + bk(im)
					qm1 = (qlx / qly - i / 100) / 0.05 * (bd(im + 1) - bd(im)) + bd(im)
					pp = qr * qlx * qly
					Text3(4).Text = VB6.Format(Val(Text3(4).Text) + qq * pp * 100000, "0")
					Text3(5).Text = VB6.Format(Val(Text3(5).Text) + qqpod * pp * 100000, "0")
					
					Text3(2).Text = VB6.Format(Val(Text3(2).Text) + qm * pp * 100000, "0")
					Text3(3).Text = VB6.Format(Val(Text3(3).Text) + qm * pp * 100000, "0")
					
					' This write to Text3(0) is the only difference from the first branch's
					' output.
					Text3(0).Text = VB6.Format(Val(Text3(0).Text) + qm1 * pp * 100000, "0")
					Text3(7).Text = VB6.Format(Val(Text3(7).Text) + pp / (1.6 * qly + 2 * qlx) * 1000, "0")
					krr = krr + 1
				End If
				
				i = i + 5
			Loop Until i > 195
		End If
		
		' Third scheme: button 3 uses Button1 and the other buttons use Button2. It uses a
		' different table set, which the fourth branch shares.
		If __Tb1_0_Button2.Checked = True And __Tb1_1_Button2.Checked = True And __Tb1_2_Button2.Checked = True And __Tb1_3_Button1.Checked = True Then
			'Распределенная нагрузка
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				ifix = 1
				GoTo 130
			End If
			' This ak column rises from 0.0198 to a peak of 0.029 and then falls, so interpolated
			' values are not monotonic in the ratio.
			ak(0) = 0.0198
			ak(1) = 0.0213
			ak(2) = 0.0226
			ak(3) = 0.0238
			ak(4) = 0.0249
			ak(5) = 0.0258
			ak(6) = 0.0266
			ak(7) = 0.0272
			ak(8) = 0.0279
			ak(9) = 0.0282
			ak(10) = 0.0285
			ak(11) = 0.0289
			ak(12) = 0.0289
			ak(13) = 0.029
			ak(14) = 0.029
			ak(15) = 0.029
			ak(16) = 0.0288
			ak(17) = 0.0286
			ak(18) = 0.0284
			ak(19) = 0.0282
			ak(20) = 0.028
			ad(0) = 0.0226
			ad(1) = 0.0221
			ad(2) = 0.0212
			ad(3) = 0.0206
			ad(4) = 0.0198
			ad(5) = 0.0189
			ad(6) = 0.0181
			ad(7) = 0.0172
			ad(8) = 0.0162
			ad(9) = 0.0154
			ad(10) = 0.0146
			ad(11) = 0.0138
			ad(12) = 0.013
			ad(13) = 0.0123
			ad(14) = 0.0116
			ad(15) = 0.0109
			ad(16) = 0.0103
			ad(17) = 0.0097
			ad(18) = 0.0092
			ad(19) = 0.0086
			ad(20) = 0.0081
			bk(0) = 0.0417
			bk(1) = 0.045
			bk(2) = 0.0481
			bk(3) = 0.0507
			bk(4) = 0.053
			bk(5) = 0.0549
			bk(6) = 0.0565
			bk(7) = 0.0577
			bk(8) = 0.0588
			bk(9) = 0.0593
			bk(10) = 0.0597
			bk(11) = 0.0599
			bk(12) = 0.0599
			bk(13) = 0.0597
			bk(14) = 0.0594
			bk(15) = 0.0589
			bk(16) = 0.0583
			bk(17) = 0.0576
			bk(18) = 0.057
			bk(19) = 0.0562
			bk(20) = 0.0555
			bd(0) = 0.0556
			bd(1) = 0.0545
			bd(2) = 0.053
			bd(3) = 0.0511
			bd(4) = 0.0491
			bd(5) = 0.047
			bd(6) = 0.0447
			bd(7) = 0.0424
			bd(8) = 0.04
			bd(9) = 0.0377
			bd(10) = 0.0354
			bd(11) = 0.0332
			bd(12) = 0.0312
			bd(13) = 0.0293
			bd(14) = 0.0274
			bd(15) = 0.0258
			bd(16) = 0.024
			bd(17) = 0.0225
			bd(18) = 0.0212
			bd(19) = 0.0198
			bd(20) = 0.0187
			
			im = -1
			If qlx / qly = 2 Then
				qly1 = qly + 0.001
			End If
			i = 100
			Do 
				im = im + 1
				If (qlx / qly1 >= i / 100 And qlx / qly1 < (i + 5) / 100) Then
					qqpod = (qlx / qly - i / 100) / 0.05 * (ak(im + 1) - ak(im)) + ak(im)
					qq = (qlx / qly - i / 100) / 0.05 * (ad(im + 1) - ad(im)) + ad(im)
					qm = (qlx / qly - i / 100) / 0.05 * (bk(im + 1) - bk(im)) + bk(im)
					qm1 = (qlx / qly - i / 100) / 0.05 * (bd(im + 1) - bd(im)) + bd(im)
					pp = qr * qlx * qly
					Text3(4).Text = VB6.Format(Val(Text3(4).Text) + qq * pp * 100000, "0")
					Text3(5).Text = VB6.Format(Val(Text3(5).Text) + qqpod * pp * 100000, "0")
					
					Text3(2).Text = VB6.Format(Val(Text3(2).Text) + qm * pp * 100000, "0")
					' In this scheme qm goes only to Text3(2), while qm1 is added to both Text3(0)
					' and Text3(1).
					Text3(0).Text = VB6.Format(Val(Text3(0).Text) + qm1 * pp * 100000, "0")
					Text3(1).Text = VB6.Format(Val(Text3(1).Text) + qm1 * pp * 100000, "0")
					' Unlike the first two schemes, the 1.6 weight applies to qlx and the 2 weight
					' to qly.
					Text3(7).Text = VB6.Format(Val(Text3(7).Text) + pp / (1.6 * qlx + 2 * qly) * 1000, "0")
					krr = krr + 1
				End If
				
				i = i + 5
			Loop Until i > 195
		End If
		' Fourth scheme: button 1 uses Button1 and the other buttons use Button2. It has the same
		' tables and divisor as the third scheme.
		If __Tb1_0_Button2.Checked = True And __Tb1_1_Button1.Checked = True And __Tb1_2_Button2.Checked = True And __Tb1_3_Button2.Checked = True Then
			'Распределенная нагрузка
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				ifix = 1
				GoTo 130
			End If
			ak(0) = 0.0198
			ak(1) = 0.0213
			ak(2) = 0.0226
			ak(3) = 0.0238
			ak(4) = 0.0249
			ak(5) = 0.0258
			ak(6) = 0.0266
			ak(7) = 0.0272
			ak(8) = 0.0279
			ak(9) = 0.0282
			ak(10) = 0.0285
			ak(11) = 0.0289
			ak(12) = 0.0289
			ak(13) = 0.029
			ak(14) = 0.029
			ak(15) = 0.029
			ak(16) = 0.0288
			ak(17) = 0.0286
			ak(18) = 0.0284
			ak(19) = 0.0282
			ak(20) = 0.028
			ad(0) = 0.0226
			ad(1) = 0.0221
			ad(2) = 0.0212
			ad(3) = 0.0206
			ad(4) = 0.0198
			ad(5) = 0.0189
			ad(6) = 0.0181
			ad(7) = 0.0172
			ad(8) = 0.0162
			ad(9) = 0.0154
			ad(10) = 0.0146
			ad(11) = 0.0138
			ad(12) = 0.013
			ad(13) = 0.0123
			ad(14) = 0.0116
			ad(15) = 0.0109
			ad(16) = 0.0103
			ad(17) = 0.0097
			ad(18) = 0.0092
			ad(19) = 0.0086
			ad(20) = 0.0081
			bk(0) = 0.0417
			bk(1) = 0.045
			bk(2) = 0.0481
			bk(3) = 0.0507
			bk(4) = 0.053
			bk(5) = 0.0549
			bk(6) = 0.0565
			bk(7) = 0.0577
			bk(8) = 0.0588
			bk(9) = 0.0593
			bk(10) = 0.0597
			bk(11) = 0.0599
			bk(12) = 0.0599
			bk(13) = 0.0597
			bk(14) = 0.0594
			bk(15) = 0.0589
			bk(16) = 0.0583
			bk(17) = 0.0576
			bk(18) = 0.057
			bk(19) = 0.0562
			bk(20) = 0.0555
			bd(0) = 0.0556
			bd(1) = 0.0545
			bd(2) = 0.053
			bd(3) = 0.0511
			bd(4) = 0.0491
			bd(5) = 0.047
			bd(6) = 0.0447
			bd(7) = 0.0424
			bd(8) = 0.04
			bd(9) = 0.0377
			bd(10) = 0.0354
			bd(11) = 0.0332
			bd(12) = 0.0312
			bd(13) = 0.0293
			bd(14) = 0.0274
			bd(15) = 0.0258
			bd(16) = 0.024
			bd(17) = 0.0225
			bd(18) = 0.0212
			bd(19) = 0.0198
			bd(20) = 0.0187
			
			im = -1
			If qlx / qly = 2 Then
				qly1 = qly + 0.001
			End If
			i = 100
			Do 
				im = im + 1
				If (qlx / qly1 >= i / 100 And qlx / qly1 < (i + 5) / 100) Then
					qqpod = (qlx / qly - i / 100) / 0.05 * (ak(im + 1) - ak(im)) + ak(im)
					qq = (qlx / qly - i / 100) / 0.05 * (ad(im + 1) - ad(im)) + ad(im)
					qm = (qlx / qly - i / 100) / 0.05 * (bk(im + 1) - bk(im)) + bk(im)
					qm1 = (qlx / qly - i / 100) / 0.05 * (bd(im + 1) - bd(im)) + bd(im)
					pp = qr * qlx * qly
					Text3(4).Text = VB6.Format(Val(Text3(4).Text) + qq * pp * 100000, "0")
					Text3(5).Text = VB6.Format(Val(Text3(5).Text) + qqpod * pp * 100000, "0")
					
					' This scheme's only output difference from the third is that qm goes to
					' Text3(3) instead of Text3(2).
					Text3(3).Text = VB6.Format(Val(Text3(3).Text) + qm * pp * 100000, "0")
					Text3(0).Text = VB6.Format(Val(Text3(0).Text) + qm1 * pp * 100000, "0")
					Text3(1).Text = VB6.Format(Val(Text3(1).Text) + qm1 * pp * 100000, "0")
					Text3(7).Text = VB6.Format(Val(Text3(7).Text) + pp / (1.6 * qlx + 2 * qly) * 1000, "0")
					krr = krr + 1
				End If
				
				i = i + 5
			Loop Until i > 195
		End If
		' Fifth scheme: all four buttons use Button2. It has its own table set and writes to all
		' six moment boxes.
		If __Tb1_0_Button2.Checked = True And __Tb1_1_Button2.Checked = True And __Tb1_2_Button2.Checked = True And __Tb1_3_Button2.Checked = True Then
			'Распределенная нагрузка
			If qlx / qly > 2 Then
				Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
				Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
				Image2.Visible = True
				Image1.Visible = False
				Timer2.Enabled = True
				ifix = 1
				GoTo 130
			End If
			' This set starts with ak(0) = ad(0) and bk(0) = bd(0), so at a ratio of 1.00 both
			' pairs of boxes receive equal amounts.
			ak(0) = 0.0179
			ak(1) = 0.0187
			ak(2) = 0.0194
			ak(3) = 0.02
			ak(4) = 0.0204
			ak(5) = 0.0207
			ak(6) = 0.0208
			ak(7) = 0.021
			ak(8) = 0.021
			ak(9) = 0.0209
			ak(10) = 0.0208
			ak(11) = 0.0206
			ak(12) = 0.0205
			ak(13) = 0.0202
			ak(14) = 0.02
			ak(15) = 0.0197
			ak(16) = 0.0195
			ak(17) = 0.0192
			ak(18) = 0.019
			ak(19) = 0.0186
			ak(20) = 0.0183
			ad(0) = 0.0179
			ad(1) = 0.0171
			ad(2) = 0.0161
			ad(3) = 0.015
			ad(4) = 0.0142
			ad(5) = 0.0133
			ad(6) = 0.0123
			ad(7) = 0.0115
			ad(8) = 0.0107
			ad(9) = 0.01
			ad(10) = 0.0093
			ad(11) = 0.0086
			ad(12) = 0.008
			ad(13) = 0.0074
			ad(14) = 0.0069
			ad(15) = 0.0064
			ad(16) = 0.006
			ad(17) = 0.0056
			ad(18) = 0.0052
			ad(19) = 0.0049
			ad(20) = 0.0046
			bk(0) = 0.0417
			bk(1) = 0.0437
			bk(2) = 0.045
			bk(3) = 0.0461
			bk(4) = 0.0468
			bk(5) = 0.0473
			bk(6) = 0.0475
			bk(7) = 0.0474
			bk(8) = 0.0473
			bk(9) = 0.0469
			bk(10) = 0.0464
			bk(11) = 0.0459
			bk(12) = 0.0452
			bk(13) = 0.0446
			bk(14) = 0.0438
			bk(15) = 0.0431
			bk(16) = 0.0423
			bk(17) = 0.0415
			bk(18) = 0.0408
			bk(19) = 0.04
			bk(20) = 0.0392
			bd(0) = 0.0417
			bd(1) = 0.0394
			bd(2) = 0.0372
			bd(3) = 0.0349
			bd(4) = 0.0325
			bd(5) = 0.0303
			bd(6) = 0.0281
			bd(7) = 0.0262
			bd(8) = 0.024
			bd(9) = 0.0223
			bd(10) = 0.0206
			bd(11) = 0.0191
			bd(12) = 0.0177
			bd(13) = 0.0164
			bd(14) = 0.0152
			bd(15) = 0.0141
			bd(16) = 0.0131
			bd(17) = 0.0122
			bd(18) = 0.0113
			bd(19) = 0.0107
			bd(20) = 0.0098
			
			im = -1
			If qlx / qly = 2 Then
				qly1 = qly + 0.001
			End If
			i = 100
			Do 
				im = im + 1
				If (qlx / qly1 >= i / 100 And qlx / qly1 < (i + 5) / 100) Then
					qqpod = (qlx / qly - i / 100) / 0.05 * (ak(im + 1) - ak(im)) + ak(im)
					qq = (qlx / qly - i / 100) / 0.05 * (ad(im + 1) - ad(im)) + ad(im)
					qm = (qlx / qly - i / 100) / 0.05 * (bk(im + 1) - bk(im)) + bk(im)
					qm1 = (qlx / qly - i / 100) / 0.05 * (bd(im + 1) - bd(im)) + bd(im)
					pp = qr * qlx * qly
					Text3(4).Text = VB6.Format(Val(Text3(4).Text) + qq * pp * 100000, "0")
					Text3(5).Text = VB6.Format(Val(Text3(5).Text) + qqpod * pp * 100000, "0")
					
					Text3(2).Text = VB6.Format(Val(Text3(2).Text) + qm * pp * 100000, "0")
					Text3(3).Text = VB6.Format(Val(Text3(3).Text) + qm * pp * 100000, "0")
					
					Text3(0).Text = VB6.Format(Val(Text3(0).Text) + qm1 * pp * 100000, "0")
					Text3(1).Text = VB6.Format(Val(Text3(1).Text) + qm1 * pp * 100000, "0")
					' Here both spans are weighted by 2, so with qlx = 6 and qly = 4 the divisor
					' is 20 rather than 18.4.
					Text3(7).Text = VB6.Format(Val(Text3(7).Text) + pp / (2 * qlx + 2 * qly) * 1000, "0")
					krr = krr + 1
				End If
				
				i = i + 5
			Loop Until i > 195
		End If
		
130: 
	End Sub
End Class
End Namespace
