' Reads a calculation job from 1.rms in shomedir field by field, pushes each value into the form's
' controls and shared variables, runs the form's own calculation for each section and writes each
' result record to 1.rmo. Sections are handled in two passes, first with the Mx settings and then
' with the My settings, and each pass moves on to the next section by reading its values at the
' end of the current one. When iarm_sva is 0, four slab cases follow, and each is either
' calculated or skipped by a "plus" or "minus" sentinel. Because Input reads strictly in sequence,
' every read and every branch around it must match the layout of 1.rms exactly.
Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Takes no arguments and returns nothing: all input comes from file number 5 and all results
	''' go to file number 6, both opened here and closed at the end. Neither number may already be
	''' open when this runs. Paths are built by plain concatenation, so shomedir must already end
	''' with a path separator. A failed Kill of a sysm*pl.rrr file jumps to label 66, which resumes
	''' after it, so a missing file does not stop the run.
	''' </summary>
	Private Sub svaya()
		Dim Value As Short
		Dim stav_min_diam_s As Short
		' Number of sections each pass runs over. A value of 1 gives a single pass, and a larger
		' value keeps the pass reading one more section until is2 reaches it.
		Dim Kol_Sek_H As Short
		Dim t As Short
		Dim kkkkkm1 As Short
		Dim qdsvn_1 As Double
		Dim qkdsvn_1 As Double
		Dim sstt As String
		' Declared Object so that Input can fill it with whatever the next field holds. It is
		' reused for most single fields, and later conditions test whichever value it was given
		' last.
		Dim kkkmm1 As Object
		Dim vstavka_toch As String
		Dim kol_sek_B As String
		Dim kol_sek_Hp As String
		Dim qmvzs_s As String
		Dim s As String
		Dim qkdsvzs_s As String
		Dim ssvayaf_s As String
		Dim ind As Short
		Dim shag As Short
		Dim shag_1 As Double

		' Per-run state is reset before anything is read. qsfactqsw1 and qsfactqsw2 start at -1
		' and are written as they stand after each pass when iarm_sva is not 0.
		kcom = 0
		b_rezult_obrovik = False
		b_rezult_obrovik1 = False
		b_rezult_obrovik2 = False
		qsfactqsw1 = -1
		qsfactqsw2 = -1
		isttt = 0
		mn_progib(0).Checked = False
		ktre.Text = 1
		kpapvn = 0
		hdurr.Checked = True
		Timer8.Enabled = False
		' From here on the file is read strictly in order, and every Input consumes the next
		' field. Adding, removing or reordering a single read shifts every later value.
		FileOpen(5, shomedir & "1.rms", OpenMode.Input)
		izgib = 0
		i_obrovik = 1
		Input(5, sstt)
		' Values are scaled on reading: the first field is multiplied by 1000, jugol is divided by
		' 1000, and nsvmx and nsvmy are divided by 100000, so a field of 250000 gives nsvmx = 2.5.
		i_bur_d_obrovik = Val(sstt) * 1000
		Input(5, sstt)
		i_bur_kol_obrovik = Val(sstt)
		Input(5, sstt)
		i_bur_diam_obrovik = Val(sstt)
		Input(5, sstt)
		jugol = Val(sstt) / 1000
		Input(5, sstt)
		nsvmx = Val(sstt) / 100000
		Input(5, sstt)
		nsvmy = Val(sstt) / 100000
		Input(5, Value)
		ib_otchet = Value
		Input(5, i_kvbur)
		' izgib takes the raw flag t here. It is recomputed from t each time a section's qdsvn is
		' read, and forced to 1 when both qdsvn and t are 0.
		Input(5, t)
		izgib = t
		Input(5, iarm_sva)
		Input(5, Value)
		' Both check-box changes require a nonzero iarm_sva, read just above. With iarm_sva = 0
		' the two flags are read and dropped.
		If Value = 1 And iarm_sva <> 0 Then
			hkdj.Checked = True
		End If
		Input(5, ssvaya15_s)
		Input(5, Value)
		If Value = 0 And iarm_sva <> 0 Then
			efr.Checked = False
		End If
		Input(5, sarmogolov)
		Input(5, kkkmm1)
		Command8.Text = kkkmm1
		Input(5, ssvayaf_s)
		Input(5, kkkmm1)

		qdsvn = Val(kkkmm1)
		If qdsvn = 0 And t = 0 Then
			izgib = 1
		End If
		Input(5, kkkmm1)
		qkdsvn = Val(kkkmm1)

		' The second force pair is present in the file only when iarm_sva is nonzero. It is kept
		' in locals and copied back into qdsvn and qkdsvn before the My pass.
		If iarm_sva <> 0 Then
			Input(5, kkkmm1)
			qdsvn_1 = Val(kkkmm1)
			Input(5, kkkmm1)
			qkdsvn_1 = Val(kkkmm1)
		End If
		Input(5, kkkmm1)
		' The field must convert to Boolean; a nonzero number gives True.
		mnvrprt.Checked = kkkmm1
		Input(5, kkkmm1)
		Text22.Text = kkkmm1
		Input(5, kkkmm1)
		Text21.Text = kkkmm1
		Input(5, kkkmm1)
		Text20.Text = kkkmm1
		Input(5, kkkmm1)
		Combo5.Text = kkkmm1

		' ksvplv, ksvpln and ksvog are read once and later copied into ksvpl for each case: ksvog
		' for every section pass, ksvplv for top faces and ksvpln for bottom faces.
		Input(5, ksvplv)
		Input(5, ksvpln)
		Input(5, ksvog)
		Input(5, ks77)
		Input(5, sstt)
		mksewji1.Text = sstt
		Input(5, sstt)
		mksewji.Text = sstt
		Input(5, sstt)
		kprklkf1.Text = sstt
		Input(5, kkkmm1)
		TextBox39.Text = kkkmm1
		Input(5, kkkmm1)
		Combo4.Text = kkkmm1
		krpvn = 0
		isv_d = 0
		isv_k = 0

		sys9 = sys8
		' Kol_Sek_H and vstavka_toch are read before the sizes, and they steer both section
		' passes.
		Input(5, Kol_Sek_H)
		Input(5, vstavka_toch)
		Input(5, kkkmm1)
		Text1.Item(0).Text = kkkmm1
		' For i_kvbur = 2 with iarm_sva = 1, both sizes are halved and multiplied by 1.77, so 0.6
		' becomes 0.531, stored with up to three decimals.
		If i_kvbur = 2 And iarm_sva = 1 Then
			Text1.Item(0).Text = VB6.Format(Val(Text1.Item(0).Text) / 2 * 1.77, "0.0##")
		End If
		Input(5, kkkmm1)
		Text1.Item(1).Text = kkkmm1
		If i_kvbur = 2 And iarm_sva = 1 Then
			Text1.Item(1).Text = VB6.Format(Val(Text1.Item(1).Text) / 2 * 1.77, "0.0##")
		End If
		Input(5, kol_sek_Hp)
		' s13 keeps the field as read, before a zero is replaced by "1", so the branch below still
		' sees the zero. qdsvl is the replaced value times 100: "0" gives 100 and "1.5" gives 150.
		s13 = kol_sek_Hp
		If Val(kol_sek_Hp) = 0 Then
			kol_sek_Hp = "1"
		End If
		qdsvl = Val(kol_sek_Hp) * 100
		Input(5, kkkmm1)
		Text1.Item(20).Text = kkkmm1
		Text1.Item(25).Text = kkkmm1
		' The two blocks are not exclusive: with more than one section and a zero in s13, both run
		' and the file must hold both groups of fields. Each group clamps Text1(28) to at most 1
		' and turns a zero in its last field into "1".
		If Kol_Sek_H = 1 Or Val(s13) = 0 Then

			Input(5, kol_sek_B)
			If Val(kol_sek_B) = 0 Then
				kol_sek_B = "1"
			End If
			Text1.Item(17).Text = kol_sek_B
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, kkkmm1)
			If Val(kkkmm1) = 0 Then
				kkkmm1 = "1"
			End If

		End If
		If Kol_Sek_H <> 1 Then
			Input(5, stav_min_diam_s)
			Input(5, kkkmm1)
			qdsvn = Val(kkkmm1)
			izgib = t
			If qdsvn = 0 And t = 0 Then
				izgib = 1
			End If
			Input(5, kkkmm1)
			qkdsvn = Val(kkkmm1)
			Input(5, kol_sek_B)
			If Val(kol_sek_B) = 0 Then
				kol_sek_B = "1"
			End If
			Text1.Item(17).Text = kol_sek_B
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, kkkmm1)
			If Val(kkkmm1) = 0 Then
				kkkmm1 = "1"
			End If
		End If
		' Text1(16) and Text1(26) get the last field of whichever group ran last.
		Text1.Item(16).Text = kkkmm1
		Text1.Item(26).Text = kkkmm1
		Op6(0).Checked = True
		' Text1(27) becomes "a/b", where a is capped at 3*(100*Text1(0) - Text1(20)) minus 0.0006.
		' For example, Text1(0) = 0.4 and Text1(20) = 4 give a cap of 108, so kol_sek_Hp = 1.5
		' (150) with a last field of 2 becomes "107.999/2.0". Below the cap, a is kol_sek_Hp*100
		' to one decimal.
		If Val(kol_sek_Hp) > 0 Then
			If Val(kol_sek_Hp) * 100 > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
				sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) - 0.0006, "0.0##") & "/" & VB6.Format(Val(kkkmm1), "0.0")
				' VB6.Format uses the current culture's decimal separator. Each step replaces the
				' first comma with a dot, and the two steps cover both numbers of the "a/b" text.
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(27).Text = sstt
			Else
				sstt = VB6.Format(Val(kol_sek_Hp) * 100, "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(27).Text = sstt
			End If
		End If
		Input(5, kkkmm1)
		Combo2.Text = kkkmm1
		Combo3.Text = kkkmm1
		' A value of -1 leaves Combo2 showing the text just set; any other value selects that item
		' index.
		Input(5, kkkkkm1)
		If kkkkkm1 <> -1 Then
			Combo2.SelectedIndex = kkkkkm1
		End If
		Input(5, kkkmm1)
		Text1.Item(5).Text = kkkmm1
		Input(5, kkkmm1)
		Text1.Item(6).Text = kkkmm1
		' ssoob labels the case for the calculation that follows, here the pedestal in the first
		' direction.
		ssoob = "Подколонник Мх"
		Input(5, kkkmm1)
		pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
		Input(5, kkkmm1)
		Input(5, s1_1)
		' The upper and lower bar counts are both set from the same field, the one read just
		' before s1_1.
		ksst.Text = VB6.Format(Val(kkkmm1), "0") & " - Количество верхних стержней (0-произвольно)"
		sys9 = sys8
		' Spacing in mm from the count n: 0 means free spacing, and n > 1 spreads 1000*Text1(1)
		' minus 20*Text1(25) over n-1 gaps, plus 0.01. For example, Text1(1) = 0.4, Text1(25) = 4
		' and n = 3 give (400-80)/2 + 0.01 = 160.01, shown as "160.0". Any other n gives the full
		' 400. The lower spacing uses Text1(20) in place of Text1(25).
		If Val(kkkmm1) = 0 Then
			shp1.Text = "0 - Шаг верхней арматуры,мм (0-произвольно)"
		ElseIf Val(kkkmm1) > 1 Then
			shag_1 = (1000 * Val(Text1.Item(1).Text) - 20 * Val(Text1.Item(25).Text)) / (Val(kkkmm1) - 1) + 0.01
			shp1.Text = VB6.Format(shag_1, "0.0") & " - Шаг верхней арматуры,мм (0-произвольно)"
			ind = InStr(1, shp1.Text, ",", CompareMethod.Text)
			If ind > 0 Then
				shp1.Text = Strings.Left(shp1.Text, ind - 1) & "." & Strings.Right(shp1.Text, Len(shp1.Text) - ind)
			End If
		Else
			shag = System.Math.Round(Val(Text1.Item(1).Text) * 1000)
			shp1.Text = VB6.Format(shag, "0") & " - Шаг верхней арматуры,мм (0-произвольно)"
		End If
		krst.Text = VB6.Format(Val(kkkmm1), "0") & " - Количество нижних стержней (0-произвольно)"

		If Val(kkkmm1) = 0 Then
			shp.Text = "0 - Шаг нижней арматуры,мм (0-произвольно)"
		ElseIf Val(kkkmm1) > 1 Then
			shag_1 = (1000 * Val(Text1.Item(1).Text) - 20 * Val(Text1.Item(20).Text)) / (Val(kkkmm1) - 1) + 0.01
			shp.Text = VB6.Format(shag_1, "0.0") & " - Шаг нижней арматуры,мм (0-произвольно)"
			ind = InStr(1, shp.Text, ",", CompareMethod.Text)
			If ind > 0 Then
				shp.Text = Strings.Left(shp.Text, ind - 1) & "." & Strings.Right(shp.Text, Len(shp.Text) - ind)
			End If
		Else
			shag = System.Math.Round(Val(Text1.Item(1).Text) * 1000)
			shp.Text = VB6.Format(shag, "0") & " - Шаг нижней арматуры,мм (0-произвольно)"
		End If
		Input(5, kkkmm1)
		shh.Text = kkkmm1
		' is2 numbers the current section from 1. The loop ends when is2 equals Kol_Sek_H, or
		' after one pass when Kol_Sek_H is 1.
		is2 = 1
		Do
607:
			' Reset at the start of each pass so that ssvayaf and qsvon in the record come only
			' from this section's calculation.
			ksvpl = ksvog
			ssvayaf = ""
			qsvon = 0
			' With vstavka_toch "1", the first two sections are not calculated and get no record
			' in 1.rmo; kcom is raised for each of them instead.
			If Not (vstavka_toch = "1" And is2 <= 2) Then
				kkolsva = 0
				' kkolsva is zeroed before ere_Click and written as the last item of the record.
				ere_Click(ere, New System.EventArgs())
				' Keeps a copy of sysmx.rrr as it stands after this section's calculation. After
				' the loop, the copy from the last such section is put back over sysmx.rrr.
				If stav_min_diam_s = 1 And Kol_Sek_H <> 1 And ib_otchet = 1 Then
					FileCopy(shomedir & "sysmx.rrr", shomedir & "sysmx_copy.rrr")
				End If
				' Runs the same section again: is2 is not advanced and kcom is lowered, so
				' ere_Click repeats with the same inputs for as long as kpapvn > 1 and qrkn > 0
				' after it.
				If kpapvn > 1 And qrkn > 0 Then
					kcom = kcom - 1
					Continue Do
				End If
				' The НДМ check (obrovik_sv) puts the bars of this first direction (Mx of the
				' pedestal, Nmax of the pile) on the faces across them and takes the moment (kg*cm)
				' in t*m, as nsvmx is read. A pile is checked in each direction, the pedestal in the
				' second, where both sets of bars are known and i_obrovik_otch picks its report.
				irkn_obrovik = qrkn
				jrdn_obrovik = qrdn
				' For example, Text1(17) = "250000" gives 2.5. The first two sections fill
				' jndm_mx0, and later sections fill jndm_mx1.
				If is2 <= 2 Then jndm_mx0 = Val(Text1.Item(17).Text) / 100000 Else jndm_mx1 = Val(Text1.Item(17).Text) / 100000
				If iarm_sva <> 0 Then
					jndm_p = qdsvn
					obrovik_sv()
				End If
			End If
4845:
			' 1.rmo is opened on the first section and stays open through both passes and the slab
			' cases.
			If is2 = 1 Then
				FileOpen(6, shomedir & "1.rmo", OpenMode.Output)
			End If
			If vstavka_toch = "1" And is2 <= 2 Then
				kcom = kcom + 1
			Else
				' One record per calculated section: three check flags, Text3 (or "none"), Text4,
				' Text5, ssvaya, ssvayaf, isv_d with isv_k, Text8(3), Text8(2), Text23, Text24,
				' qsvon and kkolsva. Each item goes on its own line, except the paired values. The
				' My pass writes the same layout.
				WriteLine(6, b_rezult_obrovik, b_rezult_obrovik1, b_rezult_obrovik2)
				' For i_kvbur = 2 with iarm_sva = 1, both texts are moved into spo1 and spo2 and
				' blanked. The section record then carries empty strings, and the texts are
				' written once after the loop.
				If iarm_sva = 1 And i_kvbur = 2 Then
					spo1 = Text3.Text
					spo2 = Text4.Text
					Text3.Text = ""
					Text4.Text = ""
				End If

				If Val(kol_sek_B) <> 0 And Val(kol_sek_Hp) <> 0 Then
					WriteLine(6, Text3.Text)
				Else
					WriteLine(6, "none")
				End If
				WriteLine(6, Text4.Text)
				WriteLine(6, Text5.Text)
				WriteLine(6, ssvaya)
				WriteLine(6, ssvayaf)
				WriteLine(6, isv_d, isv_k)
				WriteLine(6, Text8.Item(3).Text)
				WriteLine(6, Text8.Item(2).Text)
				WriteLine(6, Text23.Text)
				WriteLine(6, Text24.Text)
				WriteLine(6, qsvon)
				WriteLine(6, kkolsva)

				' Cleared so that the next section's record cannot carry this section's text.
				Text3.Text = ""
				Text4.Text = ""
				Text5.Text = ""
			End If
48455:
			' Advances to the next section and reads its group of fields, in the same layout as
			' the per-section group read before the loop. For example, Kol_Sek_H = 3 gives passes
			' with is2 = 1, 2 and 3.
			If Kol_Sek_H <> 1 And Kol_Sek_H <> is2 Then
				is2 = is2 + 1
				Input(5, stav_min_diam_s)

				Input(5, kkkmm1)
				qdsvn = Val(kkkmm1)
				izgib = t
				If qdsvn = 0 And t = 0 Then
					izgib = 1
				End If
				Input(5, kkkmm1)
				qkdsvn = Val(kkkmm1)
				Input(5, kol_sek_B)
				If Val(kol_sek_B) = 0 Then
					kol_sek_B = "1"
				End If
				Text1.Item(17).Text = kol_sek_B
				Input(5, kkkmm1)
				If Val(kkkmm1) > 1 Then
					kkkmm1 = "1"
				End If
				Text1.Item(28).Text = kkkmm1
				Input(5, kkkmm1)
				If Val(kkkmm1) = 0 Then
					kkkmm1 = "1"
				End If
				Text1.Item(16).Text = kkkmm1
				Text1.Item(26).Text = kkkmm1
				If Val(kol_sek_Hp) > 0 Then
					If Val(kol_sek_Hp) * 100 > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
						sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) - 0.0006, "0.0##") & "/" & VB6.Format(Val(kkkmm1), "0.0")
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						Text1.Item(27).Text = sstt
					Else
						sstt = VB6.Format(Val(kol_sek_Hp) * 100, "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						Text1.Item(27).Text = sstt
					End If
				End If
				' kcom is lowered once for each section advanced to.
				kcom = kcom - 1
			Else
				Exit Do
			End If
		Loop
		If iarm_sva <> 0 Then
			' Written once after the pass, not per section: spo1 and spo2 as they stand,
			' qsfactqsw1, and the last kkolsva.
			WriteLine(6, spo1, spo2, qsfactqsw1, kkolsva)
		End If
		' Puts back the copy made in the loop, so sysmx.rrr ends as it was after the last section
		' with stav_min_diam_s = 1. The copy is left on disk.
		If Kol_Sek_H <> 1 And ib_otchet = 1 And System.IO.File.Exists(shomedir & "sysmx_copy.rrr") Then
			FileCopy(shomedir & "sysmx_copy.rrr", shomedir & "sysmx.rrr")
		End If
		' Counters go back to zero before the My pass.
		isttt = 0
		isv_d = 0
		isv_k = 0
		qmvn = 0
		krpvn = 0
		kpapvn = 0
		' With a nonzero iarm_sva, the My pass reuses the Text1 values left by the last Mx
		' section, and qdsvn and qkdsvn are taken back from the pair read at the top. Otherwise
		' the My group is read in the Mx layout, but without Combo2, its index or shh.
		If iarm_sva <> 0 Then

			qdsvn = qdsvn_1
			qkdsvn = qkdsvn_1
		Else
			Input(5, kkkmm1)
			Text1.Item(0).Text = kkkmm1
			If i_kvbur = 2 And iarm_sva = 1 Then
				Text1.Item(0).Text = VB6.Format(Val(Text1.Item(0).Text) / 2 * 1.77, "0.0##")
			End If
			Input(5, kkkmm1)
			Text1.Item(1).Text = kkkmm1
			If i_kvbur = 2 And iarm_sva = 1 Then
				Text1.Item(1).Text = VB6.Format(Val(Text1.Item(1).Text) / 2 * 1.77, "0.0##")
			End If
			Input(5, kol_sek_Hp)
			s13 = kol_sek_Hp
			If Val(kol_sek_Hp) = 0 Then
				kol_sek_Hp = "1"
			End If
			Input(5, kkkmm1)
			Text1.Item(20).Text = kkkmm1
			Text1.Item(25).Text = kkkmm1
			' i_obrovik_otch is 0 for a single section, and -1 when there are several sections and
			' stav_min_diam_s is not 1.
			i_obrovik_otch = 0
			If Kol_Sek_H = 1 Then


				Input(5, kol_sek_B)
				If Val(kol_sek_B) = 0 Then
					kol_sek_B = "1"
				End If
				Text1.Item(17).Text = kol_sek_B
				Input(5, kkkmm1)
				If Val(kkkmm1) > 1 Then
					kkkmm1 = "1"
				End If
				Text1.Item(28).Text = kkkmm1
				Input(5, kkkmm1)
				If Val(kkkmm1) = 0 Then
					kkkmm1 = "1"
				End If
			End If
			If Kol_Sek_H <> 1 Then
				Input(5, stav_min_diam_s)
				If stav_min_diam_s <> 1 Then
					i_obrovik_otch = -1
				End If
				Input(5, kkkmm1)
				qdsvn = Val(kkkmm1)
				izgib = t
				If qdsvn = 0 And t = 0 Then
					izgib = 1
				End If

				Input(5, kkkmm1)
				qkdsvn = Val(kkkmm1)
				Input(5, kol_sek_B)
				If Val(kol_sek_B) = 0 Then
					kol_sek_B = "1"
				End If
				Text1.Item(17).Text = kol_sek_B
				Input(5, kkkmm1)
				If Val(kkkmm1) > 1 Then
					kkkmm1 = "1"
				End If
				Text1.Item(28).Text = kkkmm1
				Input(5, kkkmm1)
				If Val(kkkmm1) = 0 Then
					kkkmm1 = "1"
				End If
			End If
			Text1.Item(16).Text = kkkmm1
			Text1.Item(26).Text = kkkmm1
			If Val(kol_sek_Hp) > 0 Then
				If Val(kol_sek_Hp) * 100 > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
					sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) - 0.0006, "0.0##") & "/" & VB6.Format(Val(kkkmm1), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				Else
					sstt = VB6.Format(Val(kol_sek_Hp) * 100, "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				End If
			End If
			Input(5, kkkmm1)
			Text1.Item(5).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(6).Text = kkkmm1
			ssoob = "Подколонник Мy"
			Input(5, kkkmm1)
			pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
			Input(5, kkkmm1)
			Input(5, s1_1)
			ksst.Text = VB6.Format(Val(kkkmm1), "0") & " - Количество верхних стержней (0-произвольно)"
			sys9 = sys8

			If Val(kkkmm1) = 0 Then

				shp1.Text = "0 - Шаг верхней арматуры,мм (0-произвольно)"
			ElseIf Val(kkkmm1) > 1 Then

				shag_1 = (1000 * Val(Text1.Item(1).Text) - 20 * Val(Text1.Item(25).Text)) / (Val(kkkmm1) - 1) + 0.01
				shp1.Text = VB6.Format(shag_1, "0.0") & " - Шаг верхней арматуры,мм (0-произвольно)"
				ind = InStr(1, shp1.Text, ",", CompareMethod.Text)
				If ind > 0 Then
					shp1.Text = Strings.Left(shp1.Text, ind - 1) & "." & Strings.Right(shp1.Text, Len(shp1.Text) - ind)
				End If
			Else
				shag = System.Math.Round(Val(Text1.Item(1).Text) * 1000)
				shp1.Text = VB6.Format(shag, "0") & " - Шаг верхней арматуры,мм (0-произвольно)"
			End If
			krst.Text = VB6.Format(Val(kkkmm1), "0") & " - Количество нижних стержней (0-произвольно)"

			If Val(kkkmm1) = 0 Then

				shp.Text = "0 - Шаг нижней арматуры,мм (0-произвольно)"
			ElseIf Val(kkkmm1) > 1 Then

				shag_1 = (1000 * Val(Text1.Item(1).Text) - 20 * Val(Text1.Item(20).Text)) / (Val(kkkmm1) - 1) + 0.01
				shp.Text = VB6.Format(shag_1, "0.0") & " - Шаг нижней арматуры,мм (0-произвольно)"
				ind = InStr(1, shp.Text, ",", CompareMethod.Text)
				If ind > 0 Then
					shp.Text = Strings.Left(shp.Text, ind - 1) & "." & Strings.Right(shp.Text, Len(shp.Text) - ind)
				End If
			Else
				shag = System.Math.Round(Val(Text1.Item(1).Text) * 1000)
				shp.Text = VB6.Format(shag, "0") & " - Шаг нижней арматуры,мм (0-произвольно)"
			End If
		End If

3344:
		' The same section loop for My, except that the skip test is written the other way round
		' and obrovik_sv runs for every calculated section whatever iarm_sva is.
		is2 = 1
		Do
6077:
			ksvpl = ksvog
			ssvayaf = ""
			qsvon = 0
			If vstavka_toch = "1" And is2 <= 2 Then
				kcom = kcom + 1
			Else
				kkolsva = 0
				ere_Click(ere, New System.EventArgs())
				If stav_min_diam_s = 1 And Kol_Sek_H <> 1 And ib_otchet = 1 Then
					' The same copy-and-restore scheme as in the Mx pass, applied to sysmy.rrr.
					FileCopy(shomedir & "sysmy.rrr", shomedir & "sysmy_copy.rrr")
				End If
				If kpapvn > 1 And qrkn > 0 Then
					kcom = kcom - 1
					Continue Do
				End If
				' The section's moment and N for the НДМ check, as in the first direction.
				jndm_my = Val(Text1.Item(17).Text) / 100000
				jndm_p = qdsvn
				obrovik_sv()
48451:
				WriteLine(6, b_rezult_obrovik, b_rezult_obrovik1, b_rezult_obrovik2)
				If iarm_sva = 1 And i_kvbur = 2 Then
					spo1 = Text3.Text
					spo2 = Text4.Text
					Text3.Text = ""
					Text4.Text = ""
				End If
				If Val(kol_sek_B) <> 0 And Val(kol_sek_Hp) <> 0 Then
					WriteLine(6, Text3.Text)
				Else
					WriteLine(6, "none")
				End If
				WriteLine(6, Text4.Text)
				WriteLine(6, Text5.Text)
				WriteLine(6, ssvaya)
				WriteLine(6, ssvayaf)
				WriteLine(6, isv_d, isv_k)
				WriteLine(6, Text8.Item(3).Text)
				WriteLine(6, Text8.Item(2).Text)
				WriteLine(6, Text23.Text)
				WriteLine(6, Text24.Text)
				WriteLine(6, qsvon)
				WriteLine(6, kkolsva)
				Text3.Text = ""
				Text4.Text = ""
				Text5.Text = ""
			End If
48456:
			' Unlike the Mx loop, i_obrovik_otch is reset for every further section: -1 when
			' stav_min_diam_s is not 1, otherwise 0.
			If Kol_Sek_H <> 1 And Kol_Sek_H <> is2 Then
				is2 = is2 + 1
				Input(5, stav_min_diam_s)
				If stav_min_diam_s <> 1 Then
					i_obrovik_otch = -1
				Else
					i_obrovik_otch = 0
				End If
				Input(5, kkkmm1)
				qdsvn = Val(kkkmm1)
				izgib = t
				If qdsvn = 0 And t = 0 Then
					izgib = 1
				End If

				Input(5, kkkmm1)
				qkdsvn = Val(kkkmm1)
				Input(5, kol_sek_B)
				If Val(kol_sek_B) = 0 Then
					kol_sek_B = "1"
				End If
				Text1.Item(17).Text = kol_sek_B
				Input(5, kkkmm1)
				If Val(kkkmm1) > 1 Then
					kkkmm1 = "1"
				End If
				Text1.Item(28).Text = kkkmm1
				Input(5, kkkmm1)
				If Val(kkkmm1) = 0 Then
					kkkmm1 = "1"
				End If
				Text1.Item(16).Text = kkkmm1
				Text1.Item(26).Text = kkkmm1
				If Val(kol_sek_Hp) > 0 Then
					If Val(kol_sek_Hp) * 100 > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
						sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) - 0.0006, "0.0##") & "/" & VB6.Format(Val(kkkmm1), "0.0")
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						Text1.Item(27).Text = sstt
					Else
						sstt = VB6.Format(Val(kol_sek_Hp) * 100, "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						ind = InStr(1, sstt, ",", CompareMethod.Text)
						If ind > 0 Then
							sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
						End If
						Text1.Item(27).Text = sstt
					End If
				End If
				kcom = kcom - 1
			Else
				Exit Do
			End If
		Loop
		If iarm_sva <> 0 Then
			' Closing line of the My pass, carrying qsfactqsw2 in place of qsfactqsw1.
			WriteLine(6, spo1, spo2, qsfactqsw2, kkolsva)
		End If
		' Slab cases, run only when iarm_sva is 0: top and bottom faces, first for Mx and then for
		' My. Each reads its own group of fields and writes one record without the check flags and
		' kkolsva.
		If iarm_sva = 0 Then
			Op6(1).Checked = True
			' The comma becomes a dot before Val, which reads only a dot as the decimal point, so
			' "1,5" gives 1.5 rather than 1.
			Input(5, sstt)
			ind = InStr(1, sstt, ",", CompareMethod.Text)
			If ind > 0 Then
				sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
			End If
			qdsvzs = Val(sstt)
			' sysmy.rrr is restored here, in this branch only, after the My pass.
			If Kol_Sek_H <> 1 And ib_otchet = 1 And System.IO.File.Exists(shomedir & "sysmy_copy.rrr") Then
				FileCopy(shomedir & "sysmy_copy.rrr", shomedir & "sysmy.rrr")
			End If
			isttt = 0
			isv_d = 0
			isv_k = 0
			ergr_Click(ergr, New System.EventArgs())
			' The first field doubles as the face sentinel: "plus" skips the top face, and the
			' same text is left in Text1(17).
			Input(5, s)
			Text1.Item(17).Text = s
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(0).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(20).Text = kkkmm1
			Text1.Item(25).Text = kkkmm1
			Input(5, qmvzs_s)
			Input(5, qkdsvzs_s)
			' With a nonzero qmvzs_s, Text1(26) = qmvzs/qkdsvzs/100*(qkdsvzs - (Text1(0) -
			' Text1(20))). For example, 20, 50, 30 and 4 give 0.004*24 = 0.096, shown as "0.1". A
			' zero qkdsvzs gives "1", and a zero qmvzs sets both fields to "1".
			If Val(qmvzs_s) <> 0 Then
				Text1.Item(16).Text = qmvzs_s
				If Val(qkdsvzs_s) <> 0 Then
					sstt = VB6.Format(Val(qmvzs_s) / Val(qkdsvzs_s) / 100 * (Val(qkdsvzs_s) - (Val(Text1.Item(0).Text) - Val(Text1.Item(20).Text))), "0.0")
				Else
					sstt = "1"
				End If
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(26).Text = sstt
			Else
				Text1.Item(16).Text = "1"
				Text1.Item(26).Text = "1"
			End If
			' When Text1(0) exceeds qkdsvzs, a positive Text1(16) is made negative, so 60 against
			' 50 turns "20" into "-20".
			If Val(Text1.Item(0).Text) > Val(qkdsvzs_s) And Val(Text1.Item(16).Text) > 0 Then
				Text1.Item(16).Text = "-" & Text1.Item(16).Text
			End If

			' Text1(27) is the plain ratio qmvzs/qkdsvzs, so 20/50 gives "0.4". It is "1" when
			' qkdsvzs is not positive.
			If Val(qkdsvzs_s) > 0 Then
				sstt = VB6.Format(Val(qmvzs_s) / Val(qkdsvzs_s), "0.0")
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(27).Text = sstt
			Else
				Text1.Item(27).Text = "1"
			End If
			Input(5, kkkmm1)
			Combo2.Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(5).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(6).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(1).Text = kkkmm1
			ssoob = "Плита верх на Мх"
			Input(5, kkkmm1)
			pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
			Input(5, kkkmm1)
			' The slab gets only a spacing: both counts show 0, and shp carries the field just
			' read.
			krst.Text = "0 - Количество нижних стержней (0-произвольно)"
			ksst.Text = "0 - Количество нижних стержней (0-произвольно)"
			shp.Text = kkkmm1 & " Шаг продольной арматуры,мм (0-произвольно)"
			shp1.Text = "0 Шаг продольной арматуры,мм (0-произвольно)"
			' A skipped face adds to kcom and deletes its sysmxvpl.rrr. If the file is missing,
			' the error jumps to label 66, which resumes past it, and On Error GoTo 0 then
			' restores normal error handling.
			If s = "plus" Then
				kcom = kcom + 1
				On Error GoTo 66
				Kill(shomedir & "sysmxvpl.rrr")
				On Error GoTo 0
			Else
				' A calculated top face puts ksvplv into ksvpl; the bottom faces use ksvpln.
				ksvpl = ksvplv

				ssvayaf = ""
				ere_Click(ere, New System.EventArgs())
			End If
8745:
			' For a skipped face, the record starts with the sentinel in place of Text3. The other
			' fields are written as they stand.
			If s = "plus" Then
				WriteLine(6, s)
			Else
				WriteLine(6, Text3.Text)
			End If
			WriteLine(6, Text4.Text)
			WriteLine(6, Text5.Text)
			WriteLine(6, ssvaya)
			WriteLine(6, ssvayaf)
			WriteLine(6, isv_d, isv_k)
			WriteLine(6, Text8.Item(3).Text)
			WriteLine(6, Text8.Item(2).Text)
			WriteLine(6, Text23.Text)
			WriteLine(6, Text24.Text)

			WriteLine(6, qsvon)

			Text3.Text = ""
			Text4.Text = ""
			Text5.Text = ""
			isttt = 0
			isv_d = 0
			isv_k = 0
			' The bottom-face group has a different order: qkdsvzs_s comes before Text1(0), and
			' qmvzs_s comes last.
			Input(5, s)
			Text1.Item(17).Text = s
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, qkdsvzs_s)
			Input(5, kkkmm1)
			Text1.Item(0).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(20).Text = kkkmm1
			Text1.Item(25).Text = kkkmm1
			Input(5, qmvzs_s)
			' kkkmm1 still holds the value just put into Text1(20) and Text1(25). That value
			' decides the branch and goes into Text1(16), with qmvzs_s going into Text1(26).
			If Val(kkkmm1) <> 0 Then
				Text1.Item(16).Text = kkkmm1
				Text1.Item(26).Text = qmvzs_s

			Else
				Text1.Item(16).Text = "1"
				Text1.Item(26).Text = "1"
			End If
			' The cap is 3*(100*Text1(0) - Text1(20)), without the 0.0006 offset. For example,
			' Text1(0) = 0.3 and Text1(20) = 4 give a cap of 78, so qkdsvzs = 0.5 stays below it
			' and gives "50.0/" followed by qmvzs_s to one decimal. A qkdsvzs that is not positive
			' leaves Text1(27) unchanged.
			If Val(qkdsvzs_s) > 0 Then
				If Val(qkdsvzs_s) > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
					sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)), "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				Else
					sstt = VB6.Format(Val(qkdsvzs_s) * 100, "0.0") & "/" & VB6.Format(Val(qmvzs_s), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				End If
			End If
			Input(5, kkkmm1)
			Combo2.Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(5).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(6).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(1).Text = kkkmm1
			ssoob = "Плита низ на Мх"
			Input(5, kkkmm1)
			pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
			Input(5, kkkmm1)
			shp.Text = kkkmm1 & " Шаг продольной арматуры,мм (0-произвольно)"
			' "minus" skips the bottom face in the same way and deletes sysmxnpl.rrr.
			If s = "minus" Then
				kcom = kcom + 1
				On Error GoTo 66
				Kill(shomedir & "sysmxnpl.rrr")
				On Error GoTo 0
			Else
				ksvpl = ksvpln

				ssvayaf = ""
				ere_Click(ere, New System.EventArgs())
			End If
8746:
			If s = "minus" Then
				WriteLine(6, s)
			Else
				WriteLine(6, Text3.Text)
			End If
			WriteLine(6, Text4.Text)
			WriteLine(6, Text5.Text)
			WriteLine(6, ssvaya)
			WriteLine(6, ssvayaf)
			WriteLine(6, isv_d, isv_k)
			WriteLine(6, Text8.Item(3).Text)
			WriteLine(6, Text8.Item(2).Text)
			WriteLine(6, Text23.Text)
			WriteLine(6, Text24.Text)
			WriteLine(6, qsvon)
			Text3.Text = ""
			Text4.Text = ""
			Text5.Text = ""
			isttt = 0
			isv_d = 0
			isv_k = 0
			' The My top face repeats the Mx top-face steps on its own group of fields, and
			' deletes sysmyvpl.rrr when skipped.
			Input(5, s)
			Text1.Item(17).Text = s
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(0).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(20).Text = kkkmm1
			Text1.Item(25).Text = kkkmm1
			Input(5, qmvzs_s)
			Input(5, qkdsvzs_s)
			If Val(qmvzs_s) <> 0 Then
				Text1.Item(16).Text = qmvzs_s
				If Val(qkdsvzs_s) <> 0 Then
					sstt = VB6.Format(Val(qmvzs_s) / Val(qkdsvzs_s) / 100 * (Val(qkdsvzs_s) - (Val(Text1.Item(0).Text) - Val(Text1.Item(20).Text))), "0.0")
				Else
					sstt = "1"
				End If
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(26).Text = sstt
			Else
				Text1.Item(16).Text = "1"
				Text1.Item(26).Text = "1"
			End If
			If Val(Text1.Item(0).Text) > Val(qkdsvzs_s) And Val(Text1.Item(16).Text) > 0 Then
				Text1.Item(16).Text = "-" & Text1.Item(16).Text
			End If
			If Val(qkdsvzs_s) > 0 Then
				sstt = VB6.Format(Val(qmvzs_s) / Val(qkdsvzs_s), "0.0")
				ind = InStr(1, sstt, ",", CompareMethod.Text)
				If ind > 0 Then
					sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
				End If
				Text1.Item(27).Text = sstt
			Else
				Text1.Item(27).Text = "1"

			End If
			Input(5, kkkmm1)
			Combo2.Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(5).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(6).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(1).Text = kkkmm1
			ssoob = "Плита верх на Мy"
			Input(5, kkkmm1)
			pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
			Input(5, kkkmm1)
			shp.Text = kkkmm1 & " Шаг продольной арматуры,мм (0-произвольно)"
			If s = "plus" Then
				kcom = kcom + 1
				On Error GoTo 66
				Kill(shomedir & "sysmyvpl.rrr")
				On Error GoTo 0
			Else
				ksvpl = ksvplv

				ssvayaf = ""
				ere_Click(ere, New System.EventArgs())
			End If
8747:
			If s = "plus" Then
				WriteLine(6, s)
			Else
				WriteLine(6, Text3.Text)
			End If
			WriteLine(6, Text4.Text)
			WriteLine(6, Text5.Text)
			WriteLine(6, ssvaya)
			WriteLine(6, ssvayaf)
			WriteLine(6, isv_d, isv_k)
			WriteLine(6, Text8.Item(3).Text)
			WriteLine(6, Text8.Item(2).Text)
			WriteLine(6, Text23.Text)
			WriteLine(6, Text24.Text)
			WriteLine(6, qsvon)
			Text3.Text = ""
			Text4.Text = ""
			Text5.Text = ""
			isttt = 0
			isv_d = 0
			isv_k = 0
			' The My bottom face repeats the Mx bottom-face layout, and deletes sysmynpl.rrr when
			' skipped.
			Input(5, s)
			Text1.Item(17).Text = s
			Input(5, kkkmm1)
			If Val(kkkmm1) > 1 Then
				kkkmm1 = "1"
			End If
			Text1.Item(28).Text = kkkmm1
			Input(5, qkdsvzs_s)
			Input(5, kkkmm1)
			Text1.Item(0).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(20).Text = kkkmm1
			Text1.Item(25).Text = kkkmm1
			Input(5, qmvzs_s)
			If Val(kkkmm1) <> 0 Then
				Text1.Item(16).Text = kkkmm1
				Text1.Item(26).Text = qmvzs_s
			Else
				Text1.Item(16).Text = "1"
				Text1.Item(26).Text = "1"
			End If
			If Val(qkdsvzs_s) > 0 Then
				If Val(qkdsvzs_s) > 3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)) Then
					sstt = VB6.Format(3 * (Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text)), "0.0") & "/" & VB6.Format(Val(kkkmm1), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				Else
					sstt = VB6.Format(Val(qkdsvzs_s) * 100, "0.0") & "/" & VB6.Format(Val(qmvzs_s), "0.0")
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					ind = InStr(1, sstt, ",", CompareMethod.Text)
					If ind > 0 Then
						sstt = Strings.Left(sstt, ind - 1) & "." & Strings.Right(sstt, Len(sstt) - ind)
					End If
					Text1.Item(27).Text = sstt
				End If
			End If
			Input(5, kkkmm1)
			Combo2.Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(5).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(6).Text = kkkmm1
			Input(5, kkkmm1)
			Text1.Item(1).Text = kkkmm1
			ssoob = "Плита низ на Мy"
			Input(5, kkkmm1)
			pra.Text = kkkmm1 & " Процент армирования (0-не учитывать)"
			Input(5, kkkmm1)
			shp.Text = kkkmm1 & " Шаг продольной арматуры,мм (0-произвольно)"
			If s = "minus" Then
				kcom = kcom + 1
				On Error GoTo 66
				Kill(shomedir & "sysmynpl.rrr")
				On Error GoTo 0
			Else
				ksvpl = ksvpln
				ssvayaf = ""
				ere_Click(ere, New System.EventArgs())
			End If
8748:
			If s = "minus" Then
				WriteLine(6, s)
			Else
				WriteLine(6, Text3.Text)
			End If
			WriteLine(6, Text4.Text)
			WriteLine(6, Text5.Text)
			WriteLine(6, ssvaya)
			WriteLine(6, ssvayaf)
			WriteLine(6, isv_d, isv_k)
			WriteLine(6, Text8.Item(3).Text)
			WriteLine(6, Text8.Item(2).Text)
			WriteLine(6, Text23.Text)
			WriteLine(6, Text24.Text)
			WriteLine(6, qsvon)
			Text3.Text = ""
			Text4.Text = ""
			Text5.Text = ""
		End If

3483:
		' Both files stay open through every case above and are closed only here.
		FileClose(6)
		FileClose(5)
		Exit Sub

66:
		' Reached only from the Kill calls; execution continues with the statement after the Kill
		' that failed.
		Resume Next
	End Sub
End Class
End Namespace
