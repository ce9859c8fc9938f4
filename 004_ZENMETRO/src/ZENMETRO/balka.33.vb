Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

    Private Sub rism()
        ' Font for the value labels; every exit path, early or normal, passes label 999, where the
        ' font is disposed.
        Dim q9 As Font = New Font("Times New Roman", 7)

        ' These early exits come before any grid is hidden, so skipping the visibility restore at
        ' the end leaves the display as it was.
        If ist28 = 1 Then GoTo 999
        ' sqrtqf is cleared before qlobb runs, so a value left from an earlier call is dropped;
        ' later only the strings "5/48" and "1/4" are recognised when column 2 of the q row is
        ' filled.
        sqrtqf = ""
        Call qlobb()
        If kzagru = 1 Or qlob = 0 Then GoTo 999
        If kmlr = 1 Then GoTo 999


        Dim i As Short
        Dim b As Short
        Dim c As Short
        Dim g As Short
        Dim k As Short
        Dim lw As Short
        Dim l As Short
        Dim l9 As Short
        Dim n As Short
        Dim h As Short
        Dim h1 As Short
        Dim j As Short = 0
        Dim itr As Short
        Dim d1 As Short
        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Short
        Dim y2 As Short
        Dim w As Double
        Dim qb As Double
        Dim pr1 As Double
        Dim qsc1 As Double
        Dim qscy As Double
        Dim qxv As Double
        Dim pri1 As Double
        Dim pri2 As Double
        Dim aa As Double
        Dim qq As Double
        Dim z As Double
        Dim d As Double
        Dim d4 As Double
        Dim d5 As Double
        Dim d6 As Double
        Dim br1 As Double
        Dim br2 As Double
        Dim br3 As Double
        Dim br4 As Double
        Dim br5 As Double
        Dim qpri2 As Double
        Dim qmaxv As Double
        Dim qmaxx As Double
        Dim Pmax1 As Double
        Dim Pmax2 As Double
        Dim Pmax11 As Double
        Dim Pmax22 As Double
        Dim qplm_ As Double
        Dim qplm_p_ As Double
        Dim qplm_m_ As Double
        Dim sb As SolidBrush

        ' Single-point mode: qmtrans_tm carries the position in and the value out. The position
        ' goes into qrtx1, which replaces the sample position in every row formula. irisq is
        ' forced to 2 so all rows count regardless of Ch3/Ch4, and j = 1 makes the loop skip the
        ' resets at label 3. The body leaves through label 999 on its first iteration, so the loop
        ' never advances and neither the drawing nor the grids are touched.
        If qmtrans_tm <> 0 Then
            qrtx1 = qmtrans_tm
            qpril = Val(Text1(2).Text)
            irisq = 2
            If itrpro <> 0 And itrpro <> 6 And itrpro <> 12 Then Call rkorr()
            j = 1
            ' Only lw is set here, as the loop bound; the layout work under label 1 is skipped and
            ' the sample position comes from qrtx1.
            lw = p4.Width
            GoTo 2
        End If
        ' kraspr and n are first-sample flags: while they are 0, the first sample writes one row
        ' per load into MS3 (kraspr) or Form4.MS4 (n) plus the q row; each is set to 1 once its q
        ' row is written, so later samples skip the grid work for the rest of the call.
        kraspr = 0
        n = 0
        ' The crc figures are cleared once per call, not per pass: pass 1 fills qrmmaxcrc1/2, pass
        ' 2 fills the underscore versions, and the two are compared after both passes.
        qrmmaxcrc1 = 0
        qrmmaxcrc1_ = 0
        qrmmaxcrc2 = 0
        qrmmaxcrc2_ = 0
        ' l9 records which of the four grids was visible (the last match wins if several were);
        ' all four stay hidden during the run and the recorded one is shown again at the end when
        ' kpod is 0.
        If MS1.Visible = True Then l9 = 1
        If MS4.Visible = True Then l9 = 4
        If MS5.Visible = True Then l9 = 5
        If MS6.Visible = True Then l9 = 6
        MS1.Visible = False
        MS4.Visible = False
        MS5.Visible = False
        MS6.Visible = False
        ' These extremes are not reset between passes or between the measuring and drawing runs:
        ' qrmmax1 holds the most negative value seen, qrmmax3 the largest positive one, and qmaxv
        ' the largest positive value chosen for the single maximum label.
        qrmmax1 = 0
        qrmmax2 = 0
        qrmmax3 = 0
        qmaxv = 0
        ' irisq = 1 is the filtered pass; label 5 switches to 2 and jumps back to label 200 for
        ' the unfiltered one.
        irisq = 1

200:
        If itrpro <> 0 And itrpro <> 6 And itrpro <> 12 Then Call rkorr()
        ' qscy = -1 marks an unknown vertical scale: such a run draws no curve and only collects
        ' qrtmmax, from which the scale is computed after the loop. With itrpro nonzero, qscy
        ' starts from the shared qsc1x instead.
        qscy = -1
        If itrpro <> 0 Then qscy = qsc1x
        ' The canvas is wiped only for a fresh drawing with itrpro = 0 in pass 1; with itrpro
        ' nonzero earlier drawing on Graf4 is not cleared here. p4 shows no image from here until
        ' img4 is assigned after both passes.
        If irisq = 1 And itrpro = 0 And iop7 = 0 Then
            Graf4.Clear(Color.White)
            p4.Image = Nothing
        End If

        qrtmmax = 0
1:
        c = MS1.Col
        g = MS1.Row
        ' k and lw are the canvas height and width in pixels; the plot area runs from x = 30 to lw
        ' - 30 with the axis at k / 2.
        k = p4.Height
        lw = p4.Width
        w = 0
        pen1.Width = 2
        qb = 0
        pen1.Color = Color.Black
        ' The axis is drawn in every run, including the measuring run and pass 2.
        Graf4.DrawLine(pen1, 30, CInt(k / 2), lw - 30, CInt(k / 2))
        ' w sums column 2 of st12 over the enabled items 6 to 12, giving the total length drawn;
        ' qb takes the running sum just before item itrpro, which is where the current piece
        ' starts. Example: items 7 and 8 enabled with 4 and 6 and itrpro = 8 give w = 10 and qb =
        ' 4.
        For i = 6 To 12
            If itrpro = i Then qb = w
            If Option7.Item(i).Enabled Then w = w + Val(st12(2, i))
        Next i
        ' Check2(2) drops item 6 from the total and, when a piece is selected, from its start
        ' offset; Check2(3) drops item 12 from the total only.
        If Check2(2).Checked = True Then
            w = w - Val(st12(2, 6))
            If itrpro <> 0 Then qb = qb - Val(st12(2, 6))
        End If
        If Check2(3).Checked = True Then w = w - Val(st12(2, 12))
        ' With no enabled items the total falls back to the length in Text1(2).
        If w = 0 Then w = Val(Text1(2).Text)
        ' qsc is length per pixel for the whole drawn length over the lw - 60 plot pixels; w = 10
        ' and lw = 660 give qsc = 10 / 600, about 0.0167.
        qsc = w / (lw - 60)
        pr1 = w
        w = 0
        ' Tick marks go at the cumulative end of each enabled item 6 to 11, measured from x = 30.
        ' The two conditions that reset w to 0 restart the accumulation, so that item's tick lands
        ' at x = 30 and later ticks are measured from it.
        For i = 6 To 11
            If Option7.Item(i).Enabled Then
                w = w + Val(st12(2, i))
                If Check2(2).Checked = True And i = 6 Then w = 0
                If Combo6.SelectedIndex = 0 And _Toolbar3_Button6.Checked = True And itrpro = 0 And ipodp = 0 And (i = 7) Then w = 0
                Graf4.DrawLine(pen1, CInt(30 + w / qsc), CInt(k / 2 - 5), CInt(30 + w / qsc), CInt(k / 2 + 5))
            End If
        Next i
        ' qsc1 keeps the whole-length scale and qsc switches to the scale of qpril alone. A
        ' sample's position is (isq - 30) * qsc in the piece's own coordinate; the drawing maps it
        ' back through qsc1 and the offset qb.
        qsc1 = qsc
        qsc = Val(Text1(2).Text) / (lw - 60)
        ' pr1 is the numerator of the step ratio: the whole length when itrpro is nonzero, the
        ' piece length otherwise.
        If itrpro = 0 Then pr1 = Val(Text1(2).Text)
        pen1.Width = 1
        ' qpril, the length every formula below works on, comes from Text1(2); each term divides
        ' by it, so it has to be nonzero.
        qpril = Val(Text1(2).Text)
        qrtx1 = 0
        h = 0
        l = 0
        ' With ipodp = 1, kraspr = 1 suppresses all MS3 writing for the call, and the trapezoid
        ' trackers restart at x = 0 for each pass; the running totals qplm, jpri and their
        ' variants are not reset here.
        If ipodp = 1 Then
            kraspr = 1
            qplm_ = 0
            qplm_p_ = 0
            qplm_m_ = 0
        End If

2:
        ' isq walks the plot in pixels. The step kmas * pr1 / Val(Text1(2)) is rounded to Short;
        ' it equals kmas when itrpro is 0 and otherwise is scaled so that, after the qsc / qsc1
        ' mapping, one step again covers about kmas screen pixels. Example: kmas = 5, w = 10,
        ' qpril = 4 gives CShort(12.5) = 12 (halves round to even), i.e. 12 * 0.4 = 4.8 screen
        ' pixels. isq is reassigned inside the body to insert extra samples, and Next continues
        ' from the new value.
        For isq = 30 To lw - 30 Step CShort(kmas * pr1 / Val(Text1(2).Text))
            ' Only single-point mode sets j, which skips the per-sample resets at label 3 on the
            ' way to label 4.
            If j = 1 Then GoTo 4
3:
            ' Label 3 is the re-entry point for every extra sample. The qmaxleftall/qmaxrightall
            ' sums are reset only while the grid is still to be filled, so they end up holding the
            ' row values gathered on the first sample.
            If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                qmaxleftall = 0
                qmaxrightall = 0
            End If
            If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                qmaxleft = 0
                qmaxright = 0
            End If
            ' qrtqf collects the straight-line term evaluated at qpril / 2 and is reset for every
            ' sample.
            qrtqf = 0
4:
            ' Label 4: qrtq is the value at the current position and starts from zero; rism1 and
            ' rism2 run after this reset, and whatever they leave in qrtq is part of the value the
            ' row terms then add to.
            qrtq = 0
            qrtqsv = 0
            qprip = 0
            ' And binds tighter than Or, so qrtqsv is set when usv is checked and either pass 1
            ' has Ch3 checked or this is pass 2. It is 2.75 times the product of Text1(0) and
            ' Text1(1) (2 and 3 give 16.5) and is added into qprip at label 10.
            If usv.Checked = True And Ch3.Checked = True And irisq = 1 Or _
               usv.Checked = True And irisq = 2 Then qrtqsv = 2.75 * Val(Text1(0).Text) * Val(Text1(1).Text)
            Call rism1()

            ' MS3 gets one row per data row of MS1, MS5 and MS6 plus three, data rows being 1 to
            ' Rows - 2 in each source grid. P rows start at 1, M rows follow the MS1 rows, P[q]
            ' rows follow those, and the q row is the last. Example: 2, 1 and 1 data rows give 7
            ' rows, with P at 1 and 2, M at 3, P[q] at 4 and q at 6.
            If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                MS3.Rows = 1
                MS3.Rows = MS1.Rows + 1 + MS5.Rows - 2 + MS6.Rows - 2
            End If
            ' Same layout in Form4.MS4, used when only the Ch3 group is enabled in pass 1.
            If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                Form4.MS4.Rows = 1
                Form4.MS4.Rows = MS1.Rows + 1 + MS5.Rows - 2 + MS6.Rows - 2
            End If
            d = 0
            Call rism2()

            ' Button1 with Button4, MS5 rows: column 2 is the position pri1, column 1 the
            ' magnitude qprip, column 3 the group tag. The term is -qprip * x / qpril up to pri1
            ' and qprip * (1 - x / qpril) after it, so it is zero at both ends and jumps by qprip
            ' at pri1. Example: qpril = 10, pri1 = 4, qprip = 5 give -2 just left of 4 and 3 just
            ' right of it.
            If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Then
                For b = 1 To MS5.Rows - 2
                    MS5.Row = b
                    MS5.Col = 3
                    ' Group filter used in every row loop: in pass 1 a row tagged "0" counts only
                    ' with Ch3 checked and one tagged "1" only with Ch4 checked, while pass 2
                    ' takes every row. A row with any other tag is not skipped.
                    If MS5.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 7
                    If MS5.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 7
                    MS5.Col = 2
                    pri1 = Val(MS5.Text)
                    MS5.Col = 1
                    qprip = Val(MS5.Text)
                    ' Sample position in the piece's coordinate; a nonzero qrtx1 replaces it with
                    ' an exact position such as a row position plus or minus 0.001 or a fixed
                    ' fraction of qpril.
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If qrtx <= pri1 Then
                        qrtq = -qprip * qrtx / qpril + qrtq
                    Else
                        qrtq = qprip * (1 - qrtx / qpril) + qrtq
                    End If
                    kesza = 0

                    ' Grid row for this load, written on the first sample only: column 1 is the
                    ' expression at the midpoint z = qpril / 2, and column 2 is 1/8 - m^2 / (6
                    ' qpril^2) with m = min(pri1, qpril - pri1). Example: qpril = 10, pri1 = 3
                    ' give 0.125 - 9 / 600 = 0.11.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        MS3.Row = b + MS1.Rows - 2
                        MS3.Text = "M" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * z / qpril + qrtq
                        Else
                            aa = qprip * (1 - z / qpril) + qrtq
                        End If
                        If z = pri1 Then aa = Math.Abs(aa)
                        ' VB6.Format may produce a decimal comma under the current culture; the
                        ' next two lines swap the first comma for a dot, so "0,125" becomes
                        ' "0.125". The same conversion follows every formatted grid value below.
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
                    ' Each block repeats its grid row for Form4.MS4 when only the Ch3 group is
                    ' active in pass 1; in the blocks that collect end values, these go to
                    ' qmaxleft and qmaxright instead of the _all fields.
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2
                        Form4.MS4.Text = "M" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * z / qpril + qrtq
                        Else
                            aa = qprip * (1 - z / qpril) + qrtq
                        End If
                        If z = pri1 Then aa = Math.Abs(aa)
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
7:              Next b
            End If

            ' Button2 with Button4, MS1 rows: with b = qpril - pri1 the term is a straight line
            ' starting at -qprip * pri1 * b / (2 qpril) * (1 + b / qpril) at x = 0 with slope
            ' qprip * b / (2 qpril) * (3 - b^2 / qpril^2), bent by -qprip * (x - pri1) after pri1
            ' so that it reaches zero at x = qpril. Example: qpril = 10, pri1 = 4, qprip = 1 give
            ' -1.92 at 0, 1.248 at 4 and 0 at 10.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True Then
                For b = 1 To MS1.Rows - 2

                    MS1.Row = b
                    MS1.Col = 3
                    If MS1.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 11
                    If MS1.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 11

                    MS1.Col = 2
                    pri1 = Val(MS1.Text)
                    MS1.Col = 1
                    qprip = Val(MS1.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If qrtx <= pri1 Then
                        qrtq = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * qrtx + qrtq
                    Else
                        qrtq = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * qrtx - qprip * (qrtx - pri1) + qrtq
                    End If
                    kesza = 1

                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        MS3.Row = b
                        MS3.Text = "P" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z
                        Else
                            aa = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z - qprip * (z - pri1)
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    ' qmaxleftall adds this row's value at x = 0 (z = 0 removes the slope term),
                    ' -1.92 in the example above; this configuration adds nothing at the right
                    ' end.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z + qmaxleftall
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b
                        Form4.MS4.Text = "P" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z
                        Else
                            aa = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z - qprip * (z - pri1)
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = -qprip * pri1 * (qpril - pri1) / 2 / qpril * (1 + (qpril - pri1) / qpril) + qprip * (qpril - pri1) / 2 / qpril * (3 - (qpril - pri1) ^ 2 / qpril ^ 2) * z + qmaxleft
                        qmaxright = 0
                    End If

11:             Next b
            End If

            ' Button2 with Button4, MS6 rows: column 2 is the start pri1, column 3 the length
            ' pri2, column 1 the intensity qprip, column 4 the group tag. Before the band the term
            ' is the line br2 + br4 * x; inside it qprip * (x - pri1)^2 / 2 is subtracted, since
            ' the bracket reduces to x - pri1; after it the value falls linearly to zero at x =
            ' qpril.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True Then
                For b = 1 To MS6.Rows - 2
                    MS6.Row = b
                    MS6.Col = 4
                    If MS6.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 12
                    If MS6.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 12

                    MS6.Col = 2
                    pri1 = Val(MS6.Text)
                    MS6.Col = 3
                    pri2 = Val(MS6.Text)
                    MS6.Col = 1
                    qprip = Val(MS6.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    ' With c = pri1 + pri2 / 2 and R = qprip * pri2, br1 and br3 split R by the
                    ' lever arms, R * (qpril - c) / qpril and R * c / qpril; br2 is the value at x
                    ' = 0 and br4 the slope before the band. Example: qpril = 10, pri1 = 2, pri2 =
                    ' 4, qprip = 1 give br2 = -7.2, br4 = 3.12 and -0.96 at x = 2.
                    br1 = qprip * pri2 * (qpril - (pri1 + pri2 / 2)) / qpril
                    br3 = qprip * pri2 * (pri1 + pri2 / 2) / qpril
                    br2 = -qprip * pri2 * (qpril - (pri1 + pri2 / 2)) * (pri1 + pri2 / 2) / qpril / qpril / 2 * (qpril + (qpril - (pri1 + pri2 / 2)) - pri2 ^ 2 / 4 / (pri1 + pri2 / 2))
                    br4 = br1 - br2 / qpril
                    qq = br3 + br2 / qpril
                    If qrtx <= pri1 Then
                        qrtq = br2 + br4 * qrtx + qrtq
                    End If
                    If qrtx > pri1 And qrtx < pri1 + pri2 Then
                        qrtq = br4 * qrtx + br2 - qprip * (qrtx - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2 + qrtq
                    End If
                    ' After the band the term is interpolated linearly from br5, its value at pri1
                    ' + pri2, down to zero at qpril; in the example br5 = 18.72 - 7.2 - 8 = 3.52
                    ' at x = 6.
                    If qrtx >= pri1 + pri2 Then
                        qpri2 = pri1 + pri2
                        br5 = br4 * qpri2 + br2 - qprip * (qpri2 - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                        qrtq = br5 * (qpril - qrtx) / (qpril - qpri2) + qrtq
                    End If
                    kesza = 1

                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        ' P[q] rows follow the P and M rows. Column 2 uses the band centre c in
                        ' place of a point position, with m = min(c, qpril - c).
                        MS3.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        MS3.Text = "P[q]" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = br2 + br4 * z
                        End If
                        If z > pri1 And z < pri1 + pri2 Then
                            aa = br4 * z + br2 - qprip * (z - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                        End If
                        If z >= pri1 + pri2 Then
                            qpri2 = pri1 + pri2
                            br5 = br4 * qpri2 + br2 - qprip * (qpri2 - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                            aa = br5 * (qpril - z) / (qpril - qpri2)
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 + pri2 / 2 > z Then
                            qpri1 = qpril - (pri1 + pri2 / 2)
                        Else
                            qpri1 = pri1 + pri2 / 2
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    ' qmaxleftall adds br2, the value at x = 0 (-7.2 in the example).
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = br2 + br4 * z + qmaxleftall
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        Form4.MS4.Text = "P[q]" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = br2 + br4 * z
                        End If
                        If z > pri1 And z < pri1 + pri2 Then
                            aa = br4 * z + br2 - qprip * (z - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                        End If
                        If z >= pri1 + pri2 Then
                            qpri2 = pri1 + pri2
                            br5 = br4 * qpri2 + br2 - qprip * (qpri2 - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                            aa = br5 * (qpril - z) / (qpril - qpri2)
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 + pri2 / 2 > z Then
                            qpri1 = qpril - (pri1 + pri2 / 2)
                        Else
                            qpri1 = pri1 + pri2 / 2
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = br2 + br4 * z + qmaxleft
                        qmaxright = 0
                    End If
12:             Next b
            End If

            ' Button2 with Button4, MS5 rows: with b = qpril - pri1, up to pri1 a line from -qprip
            ' / 2 * (3 b^2 / qpril^2 - 1) at x = 0 with slope -3 qprip / (2 qpril) * (1 - b^2 /
            ' qpril^2), then -3 qprip / 2 * (1 - b^2 / qpril^2) * (x / qpril - 1), which is zero
            ' at x = qpril; the pieces differ by qprip at pri1. Example: qpril = 10, pri1 = 4,
            ' qprip = 1 give -0.04 at 0, -0.424 just left of 4 and 0.576 just right.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True Then
                For b = 1 To MS5.Rows - 2
                    MS5.Row = b
                    MS5.Col = 3
                    If MS5.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 14
                    If MS5.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 14
                    MS5.Col = 2
                    pri1 = Val(MS5.Text)
                    MS5.Col = 1
                    qprip = Val(MS5.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If qrtx <= pri1 Then
                        qrtq = -qprip / 2 * (3 * (qpril - pri1) ^ 2 / qpril ^ 2 - 1) + qrtx * (-3 * qprip / 2 / qpril * (1 - (qpril - pri1) ^ 2 / qpril ^ 2)) + qrtq
                    Else
                        qrtq = -3 * qprip / 2 * (1 - (qpril - pri1) ^ 2 / qpril ^ 2) * (qrtx / qpril - 1) + qrtq
                    End If
                    kesza = 1
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        ' M rows sit after the MS1 data rows in the grid.
                        MS3.Row = b + MS1.Rows - 2
                        MS3.Text = "M" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = -qprip / 2 * (3 * (qpril - pri1) ^ 2 / qpril ^ 2 - 1) + z * (-3 * qprip / 2 / qpril * (1 - (qpril - pri1) ^ 2 / qpril ^ 2))
                        Else
                            aa = -3 * qprip / 2 * (1 - (qpril - pri1) ^ 2 / qpril ^ 2) * (z / qpril - 1)
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    ' qmaxleftall adds the x = 0 value, -0.04 in the example.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = -qprip / 2 * (3 * (qpril - pri1) ^ 2 / qpril ^ 2 - 1) + z * (-3 * qprip / 2 / qpril * (1 - (qpril - pri1) ^ 2 / qpril ^ 2)) + qmaxleftall
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2
                        Form4.MS4.Text = "M" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = -qprip / 2 * (3 * (qpril - pri1) ^ 2 / qpril ^ 2 - 1) + z * (-3 * qprip / 2 / qpril * (1 - (qpril - pri1) ^ 2 / qpril ^ 2))
                        Else
                            aa = -3 * qprip / 2 * (1 - (qpril - pri1) ^ 2 / qpril ^ 2) * (z / qpril - 1)
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = -qprip / 2 * (3 * (qpril - pri1) ^ 2 / qpril ^ 2 - 1) + z * (-3 * qprip / 2 / qpril * (1 - (qpril - pri1) ^ 2 / qpril ^ 2)) + qmaxleft
                        qmaxright = 0
                    End If
14:             Next b
            End If

            ' Button2 with Button5, MS1 rows: with a = pri1 and b = qpril - pri1 the term is qprip
            ' * b^2 / qpril * ((3a + b) x / qpril^2 - a / qpril), minus qprip * (x - a) after a.
            ' Both ends are nonzero: -qprip a b^2 / qpril^2 at 0 and -qprip a^2 b / qpril^2 at
            ' qpril. Example: qpril = 10, a = 4, qprip = 1 give -1.44 at 0 and -0.96 at 10.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True Then
                For b = 1 To MS1.Rows - 2

                    MS1.Row = b
                    MS1.Col = 3
                    If MS1.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 16
                    If MS1.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 16
                    MS1.Col = 2
                    pri1 = Val(MS1.Text)
                    MS1.Col = 1
                    qprip = Val(MS1.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If qrtx <= pri1 Then
                        qrtq = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * qrtx) / qpril ^ 2 - pri1 / qpril) + qrtq
                    Else
                        qrtq = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * qrtx) / qpril ^ 2 - pri1 / qpril) - qprip * (qrtx - pri1) + qrtq
                    End If
                    kesza = 1

                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        MS3.Row = b
                        MS3.Text = "P" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril)
                        Else
                            aa = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) - qprip * (z - pri1)
                        End If

                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    ' Both ends are summed here: qmaxleftall takes the x = 0 value and
                    ' qmaxrightall the x = qpril value, -1.44 and -0.96 in the example.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) + qmaxleftall
                        z = qpril
                        qmaxrightall = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) - qprip * (z - pri1) + qmaxrightall
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b
                        Form4.MS4.Text = "P" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril)
                        Else
                            aa = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) - qprip * (z - pri1)
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) + qmaxleft
                        z = qpril
                        qmaxright = qprip * (qpril - pri1) ^ 2 / qpril * (((3 * pri1 + (qpril - pri1)) * z) / qpril ^ 2 - pri1 / qpril) - qprip * (z - pri1) + qmaxright
                    End If
16:             Next b
            End If

            ' Button2 with Button5, MS6 rows: d4 is the band centre and d5 its distance to the far
            ' end; br2 and d6 are the values at x = 0 and x = qpril, br4 the slope before the band
            ' and qq the slope after it, and inside the band qprip * (x - pri1)^2 / 2 is
            ' subtracted as before. Example: qpril = 10, pri1 = 2, pri2 = 4, qprip = 1 give br2 of
            ' about -5.333 and d6 of about -3.733.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True Then

                For b = 1 To MS6.Rows - 2
                    MS6.Row = b
                    MS6.Col = 4
                    If MS6.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 18
                    If MS6.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 18
                    MS6.Col = 2
                    pri1 = Val(MS6.Text)
                    MS6.Col = 3
                    pri2 = Val(MS6.Text)
                    MS6.Col = 1
                    qprip = Val(MS6.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    d4 = pri1 + pri2 / 2
                    d5 = qpril - (pri1 + pri2 / 2)
                    br1 = qprip * pri2 * (qpril - (pri1 + pri2 / 2)) / qpril
                    br3 = -qprip * pri2 * (pri1 + pri2 / 2) / qpril
                    br2 = -qprip * pri2 / qpril ^ 2 * (d4 * d5 ^ 2 - pri2 ^ 2 / 12 * (2 * d5 - d4))
                    d6 = -qprip * pri2 / qpril ^ 2 * (d4 ^ 2 * d5 - pri2 ^ 2 / 12 * (2 * d4 - d5))
                    br4 = br1 - (br2 - d6) / qpril
                    qq = br3 - (br2 - d6) / qpril
                    If qrtx <= pri1 Then
                        qrtq = br2 + br4 * qrtx + qrtq
                    End If
                    If qrtx > pri1 And qrtx < pri1 + pri2 Then
                        qrtq = br4 * qrtx + br2 - qprip * (qrtx - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2 + qrtq
                    End If
                    If qrtx >= pri1 + pri2 Then
                        qrtq = d6 - qq * (qpril - qrtx) + qrtq
                    End If
                    kesza = 1
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        MS3.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        MS3.Text = "P[q]" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = br2 + br4 * z
                        End If
                        If z > pri1 And z < pri1 + pri2 Then
                            aa = br4 * z + br2 - qprip * (z - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                        End If
                        If z >= pri1 + pri2 Then
                            aa = d6 - qq * (qpril - z)
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 + pri2 / 2 > z Then
                            qpri1 = qpril - (pri1 + pri2 / 2)
                        Else
                            qpri1 = pri1 + pri2 / 2
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    ' The end sums take br2 and d6 directly.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = br2 + br4 * z + qmaxleftall
                        z = qpril
                        qmaxrightall = d6 - qq * (qpril - z) + qmaxrightall
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        Form4.MS4.Text = "P[q]" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = br2 + br4 * z
                        End If
                        If z > pri1 And z < pri1 + pri2 Then
                            aa = br4 * z + br2 - qprip * (z - (pri1 + pri2 / 2) + 0.5 * pri2) ^ 2 / 2
                        End If
                        If z >= pri1 + pri2 Then
                            aa = d6 - qq * (qpril - z)
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 + pri2 / 2 > z Then
                            qpri1 = qpril - (pri1 + pri2 / 2)
                        Else
                            qpri1 = pri1 + pri2 / 2
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = br2 + br4 * z + qmaxleft
                        z = qpril
                        qmaxright = d6 - qq * (qpril - z) + qmaxright
                    End If
18:             Next b
            End If

            ' Button2 with Button5, MS5 rows: with a = pri1 and b = qpril - pri1, before a the
            ' line ends at x = 0 in qprip * b * (2a - b) / qpril^2, and after a the line reaches
            ' -qprip * a * (2b - a) / qpril^2 at x = qpril. Example: qpril = 10, a = 4, qprip = 1
            ' give 0.12 at 0 and -0.32 at 10.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True Then
                For b = 1 To MS5.Rows - 2
                    MS5.Row = b
                    MS5.Col = 3
                    If MS5.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 21
                    If MS5.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 21
                    MS5.Col = 2
                    pri1 = Val(MS5.Text)
                    MS5.Col = 1
                    qprip = Val(MS5.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If qrtx <= pri1 Then
                        qrtq = -qprip * (qpril - pri1) / qpril ^ 2 * (6 * pri1 * qrtx / qpril - (2 * pri1 - (qpril - pri1))) + qrtq
                    Else
                        qrtq = qprip * pri1 / qpril ^ 2 * (6 * (qpril - pri1) * (qpril - qrtx) / qpril - (2 * (qpril - pri1) - pri1)) + qrtq
                    End If
                    kesza = 1

                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = qpril / 2
                        MS3.Col = 0
                        MS3.Row = b + MS1.Rows - 2
                        MS3.Text = "M" + Str(b)
                        MS3.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * (qpril - pri1) / qpril ^ 2 * (6 * pri1 * z / qpril - (2 * pri1 - (qpril - pri1)))
                        Else
                            aa = qprip * pri1 / qpril ^ 2 * (6 * (qpril - pri1) * (qpril - z) / qpril - (2 * (qpril - pri1) - pri1))
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        MS3.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                    End If
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        qmaxleftall = -qprip * (qpril - pri1) / qpril ^ 2 * (6 * pri1 * z / qpril - (2 * pri1 - (qpril - pri1))) + qmaxleftall
                        z = qpril
                        qmaxrightall = qprip * pri1 / qpril ^ 2 * (6 * (qpril - pri1) * (qpril - z) / qpril - (2 * (qpril - pri1) - pri1)) + qmaxrightall
                    End If

                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = qpril / 2
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2
                        Form4.MS4.Text = "M" + Str(b)
                        Form4.MS4.Col = 1
                        If z <= pri1 Then
                            aa = -qprip * (qpril - pri1) / qpril ^ 2 * (6 * pri1 * z / qpril - (2 * pri1 - (qpril - pri1)))
                        Else
                            aa = qprip * pri1 / qpril ^ 2 * (6 * (qpril - pri1) * (qpril - z) / qpril - (2 * (qpril - pri1) - pri1))
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If pri1 > z Then
                            qpri1 = qpril - pri1
                        Else
                            qpri1 = pri1
                        End If
                        Form4.MS4.Text = VB6.Format(1 / 8 - qpri1 ^ 2 / 6 / qpril / qpril, "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        z = 0
                        qmaxleft = -qprip * (qpril - pri1) / qpril ^ 2 * (6 * pri1 * z / qpril - (2 * pri1 - (qpril - pri1))) + qmaxleft
                        z = qpril
                        qmaxright = qprip * pri1 / qpril ^ 2 * (6 * (qpril - pri1) * (qpril - z) / qpril - (2 * (qpril - pri1) - pri1)) + qmaxright
                    End If
21:             Next b
            End If

            ' Button2 with Button6, MS1 rows: only one side of each load contributes. For itrpro
            ' other than 6 the term is -qprip * (pri1 - x) up to pri1 and zero beyond; for itrpro
            ' = 6 it is mirrored, -qprip * (x - pri1) from pri1 on. Example: pri1 = 4, qprip = 2
            ' give -8 at x = 0 and 0 from x = 4.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
                For b = 1 To MS1.Rows - 2

                    MS1.Row = b
                    MS1.Col = 3
                    If MS1.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 23
                    If MS1.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 23
                    MS1.Col = 2
                    pri1 = Val(MS1.Text)
                    MS1.Col = 1
                    qprip = Val(MS1.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If itrpro <> 6 Then
                        If qrtx <= pri1 Then
                            qrtq = -qprip * (pri1 - qrtx) + qrtq
                        End If
                    Else
                        If qrtx >= pri1 Then
                            qrtq = -qprip * (qrtx - pri1) + qrtq
                        End If
                    End If
                    kesza = 0

                    ' Column 1 is the value at the contributing end (-qprip * pri1, or -qprip *
                    ' (qpril - pri1) for itrpro = 6); column 2 is a / (6 qpril) * (3 - a / qpril)
                    ' with a the distance from that end, so a = 4 and qpril = 10 give 0.17333. The
                    ' end sums are set to 0 here rather than summed.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        MS3.Col = 0
                        MS3.Row = b
                        MS3.Text = "P" + Str(b)
                        MS3.Col = 1
                        If itrpro <> 6 Then aa = -qprip * pri1
                        If itrpro = 6 Then aa = -qprip * (qpril - pri1)
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If itrpro <> 6 Then MS3.Text = VB6.Format(pri1 / 6 / qpril * (3 - pri1 / qpril), "0.0################")
                        If itrpro = 6 Then MS3.Text = VB6.Format((qpril - pri1) / 6 / qpril * (3 - (qpril - pri1) / qpril), "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = 0
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b
                        Form4.MS4.Text = "P" + Str(b)
                        Form4.MS4.Col = 1
                        If itrpro <> 6 Then aa = -qprip * pri1
                        If itrpro = 6 Then aa = -qprip * (qpril - pri1)
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If itrpro <> 6 Then Form4.MS4.Text = VB6.Format(pri1 / 6 / qpril * (3 - pri1 / qpril), "0.0################")
                        If itrpro = 6 Then Form4.MS4.Text = VB6.Format((qpril - pri1) / 6 / qpril * (3 - (qpril - pri1) / qpril), "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
23:             Next b
            End If

            ' Button2 with Button6, MS6 rows: for itrpro other than 6, before the band the term is
            ' -R * (c - x) with R = qprip * pri2, inside it -qprip * (pri1 + pri2 - x)^2 / 2, and
            ' zero after it; itrpro = 6 mirrors this from the band's far side. Example: pri1 = 2,
            ' pri2 = 4, qprip = 1 give -16 at 0, -2 at x = 4 and 0 from x = 6.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
                For b = 1 To MS6.Rows - 2
                    MS6.Row = b
                    MS6.Col = 4
                    If MS6.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 25
                    If MS6.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 25
                    MS6.Col = 2
                    pri1 = Val(MS6.Text)
                    MS6.Col = 3
                    pri2 = Val(MS6.Text)
                    MS6.Col = 1
                    qprip = Val(MS6.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If itrpro <> 6 Then
                        If qrtx <= pri1 Then
                            qrtq = -(pri1 + pri2 / 2 - qrtx) * qprip * pri2 + qrtq
                        End If
                        If qrtx > pri1 And qrtx < pri1 + pri2 Then
                            qrtq = -(pri1 + pri2 - qrtx) / 2 * qprip * (pri1 + pri2 - qrtx) + qrtq
                        End If
                    Else
                        If qrtx >= pri1 + pri2 Then qrtq = (pri1 + pri2 / 2 - qrtx) * qprip * pri2 + qrtq
                        If qrtx > pri1 And qrtx < pri1 + pri2 Then qrtq = -(qrtx - pri1) / 2 * qprip * (qrtx - pri1) + qrtq
                    End If
                    kesza = 0

                    ' Column 1 is the value at x = 0, or at x = qpril for itrpro = 6; column 2
                    ' uses the distance of the band centre from that end.
                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        MS3.Col = 0
                        MS3.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        MS3.Text = "P[q]" + Str(b)
                        MS3.Col = 1
                        If itrpro <> 6 Then aa = -(pri1 + pri2 / 2 - z) * qprip * pri2
                        If itrpro = 6 Then
                            z = qpril
                            aa = (pri1 + pri2 / 2 - z) * qprip * pri2
                        End If
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        If itrpro <> 6 Then MS3.Text = VB6.Format((pri1 + pri2 / 2) / 6 / qpril * (3 - (pri1 + pri2 / 2) / qpril), "0.0################")
                        If itrpro = 6 Then MS3.Text = VB6.Format((qpril - (pri1 + pri2 / 2)) / 6 / qpril * (3 - (qpril - (pri1 + pri2 / 2)) / qpril), "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = 0
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2 + MS5.Rows - 2
                        Form4.MS4.Text = "P[q]" + Str(b)
                        Form4.MS4.Col = 1
                        If itrpro <> 6 Then aa = -(pri1 + pri2 / 2 - z) * qprip * pri2
                        If itrpro = 6 Then
                            z = qpril
                            aa = (pri1 + pri2 / 2 - z) * qprip * pri2
                        End If
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        If itrpro <> 6 Then Form4.MS4.Text = VB6.Format((pri1 + pri2 / 2) / 6 / qpril * (3 - (pri1 + pri2 / 2) / qpril), "0.0################")
                        If itrpro = 6 Then Form4.MS4.Text = VB6.Format((qpril - (pri1 + pri2 / 2)) / 6 / qpril * (3 - (qpril - (pri1 + pri2 / 2)) / qpril), "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
25:             Next b
            End If

            ' Button2 with Button6, MS5 rows: a constant -qprip up to pri1 when itrpro is not 6,
            ' or +qprip from pri1 on when it is, and zero elsewhere.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
                For b = 1 To MS5.Rows - 2

                    MS5.Row = b
                    MS5.Col = 3
                    If MS5.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 27
                    If MS5.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 27
                    MS5.Col = 2
                    pri1 = Val(MS5.Text)
                    MS5.Col = 1
                    qprip = Val(MS5.Text)
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    If itrpro <> 6 Then
                        If qrtx <= pri1 Then
                            qrtq = -qprip + qrtq
                        End If
                    Else
                        If qrtx >= pri1 Then
                            qrtq = qprip + qrtq
                        End If
                    End If
                    kesza = 0

                    If kraspr = 0 And qmtrans_tm = 0 And ((Ch3.Checked = True And Ch4.Checked = True) Or irisq = 2) Then
                        z = 0
                        MS3.Col = 0
                        MS3.Row = b + MS1.Rows - 2
                        MS3.Text = "M" + Str(b)
                        MS3.Col = 1
                        If itrpro <> 6 Then aa = -qprip
                        If itrpro = 6 Then aa = qprip
                        MS3.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        MS3.Col = 2
                        MS3.Text = VB6.Format(pri1 / 6 / qpril * (3 - pri1 / qpril), "0.0################")
                        d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If

                    If n = 0 And qmtrans_tm = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                        z = 0
                        Form4.MS4.Col = 0
                        Form4.MS4.Row = b + MS1.Rows - 2
                        Form4.MS4.Text = "M" + Str(b)
                        Form4.MS4.Col = 1
                        If itrpro <> 6 Then aa = -qprip
                        If itrpro = 6 Then aa = qprip
                        Form4.MS4.Text = VB6.Format(aa + d, "0.0#####")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        Form4.MS4.Col = 2
                        Form4.MS4.Text = VB6.Format(pri1 / 6 / qpril * (3 - pri1 / qpril), "0.0################")
                        d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                        If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                        qmaxleft = 0
                        qmaxright = 0
                    End If
27:             Next b
            End If

            ' For itrpro other than 0, 6 and 12 a straight-line term is added. qxv is its
            ' position: the evaluated position in single-point mode, otherwise the grid position
            ' derived from isq.
            If itrpro <> 0 And itrpro <> 6 And itrpro <> 12 Then
                If qmtrans_tm <> 0 Then
                    qxv = qrtx
                Else
                    qxv = (isq - 30) * qsc
                End If
                If Combo6.SelectedIndex = 0 And qmspr <> 0 And Check2(3).Checked = False And itrpro = 7 And _Toolbar3_Button2.Checked = True Then
                    qrtq = qrtq - qmspr / 2 + (qmspr - -qmspr / 2) * qxv / qpril
                    qrtqf = qrtqf - qmspr / 2 + (qmspr - -qmspr / 2) * (qpril / 2) / qpril
                Else
                    ' General case: a line from qmsle at x = 0 to qmspr at x = qpril is added to
                    ' the sample, and qrtqf gets the same line at the midpoint, (qmsle + qmspr) /
                    ' 2. Example: qmsle = -2, qmspr = -4, qpril = 10 add -3 at x = 5.
                    qrtq = qrtq + qmsle + (qmspr - qmsle) * qxv / qpril
                    qrtqf = qrtqf + qmsle + (qmspr - qmsle) * (qpril / 2) / qpril
                End If
            End If


            ' qrtmmax tracks the largest magnitude in the run; after the loop it sets the vertical
            ' scale.
            If Math.Abs(qrtq) > qrtmmax Then qrtmmax = Math.Abs(qrtq)

            ' Single-point mode ends here: the value is written back into qmtrans_tm, except with
            ' ipodp = 1, where the field keeps the position.
            If qmtrans_tm <> 0 Then
                If ipodp <> 1 Then qmtrans_tm = qrtq
                GoTo 999
            End If

            ' With ipodp = 1 the areas under the positive and negative parts are integrated by
            ' trapezoids between consecutive samples, together with their first moments about x =
            ' 0. Pass 1 feeds qplm/jpri and qplm_m/jpri_m. A zero value continues whichever sign
            ' came before. Example: previous sample at x = 2 with value 3 and current x = 3 with
            ' value 5 add 4 to the area and 2.5 * 4 = 10 to the moment.
            If ipodp = 1 And irisq = 1 Then
                If qrtq > 0 Or qrtq = 0 And qplm_p_ > 0 Then
                    qplm = qplm + (qrtx - qplm_) * (qplm_p_ + qrtq) / 2
                    jpri = jpri + (qrtx + qplm_) / 2 * ((qrtx - qplm_) * (qplm_p_ + qrtq) / 2)
                    qplm_ = qrtx
                    qplm_p_ = qrtq
                    qplm_m_ = 0
                End If
                ' On a sign change the other side's last value was set to 0, so the first
                ' trapezoid of the new sign starts from zero height at the previous position.
                If qrtq < 0 Or qrtq = 0 And qplm_m_ < 0 Then
                    qplm_m = qplm_m + (qrtx - qplm_) * (qplm_m_ + qrtq) / 2
                    jpri_m = jpri_m + (qrtx + qplm_) / 2 * ((qrtx - qplm_) * (qplm_m_ + qrtq) / 2)
                    qplm_ = qrtx
                    qplm_m_ = qrtq
                    qplm_p_ = 0
                End If
            End If
            ' Pass 2 integrates the same way into the _all totals; the trackers were reset at
            ' label 1, so its first trapezoid again starts at x = 0.
            If ipodp = 1 And irisq = 2 Then
                If qrtq > 0 Or qrtq = 0 And qplm_p_ > 0 Then
                    qplm_all = qplm_all + (qrtx - qplm_) * (qplm_p_ + qrtq) / 2
                    jpri_all = jpri_all + (qrtx + qplm_) / 2 * ((qrtx - qplm_) * (qplm_p_ + qrtq) / 2)
                    qplm_ = qrtx
                    qplm_p_ = qrtq
                    qplm_m_ = 0
                End If
                If qrtq < 0 Or qrtq = 0 And qplm_m_ < 0 Then
                    qplm_all_m = qplm_all_m + (qrtx - qplm_) * (qplm_m_ + qrtq) / 2
                    jpri_all_m = jpri_all_m + (qrtx + qplm_) / 2 * ((qrtx - qplm_) * (qplm_m_ + qrtq) / 2)
                    qplm_ = qrtx
                    qplm_m_ = qrtq
                    qplm_p_ = 0
                End If
            End If


            ' On the first sample the last MS3 row receives the midpoint value qrtqf and, in
            ' column 2, 5/48 or 1/4 when sqrtqf names one of them; kraspr = 1 then stops all
            ' further MS3 writing for the call. For itrpro nonzero the end sums are replaced by
            ' the negated qmsle and qmspr.
            If kraspr = 0 And (Ch3.Checked = True And Ch4.Checked = True Or irisq = 2) Then
                MS3.Row = MS3.Rows - 1
                MS3.Col = 0
                MS3.Text = "q (распред.)"
                MS3.Col = 1
                MS3.Text = VB6.Format(qrtqf, "0.0000##")
                kraspr = 1
                d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                MS3.Col = 2
                If sqrtqf = "5/48" Then MS3.Text = VB6.Format(5 / 48, "0.0################")
                If sqrtqf = "1/4" Then MS3.Text = VB6.Format(1 / 4, "0.0################")
                d1 = InStr(1, MS3.Text, ",", CompareMethod.Text)
                If d1 > 0 Then MS3.Text = Strings.Left(MS3.Text, d1 - 1) + "." + Strings.Right(MS3.Text, Len(MS3.Text) - d1)
                If itrpro <> 0 Then
                    qmaxleftall = -qmsle
                    qmaxrightall = -qmspr
                End If
            End If

            ' Form4.MS4 counterpart of the q row, guarded by n instead of kraspr.
            If n = 0 And Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                Form4.MS4.Row = Form4.MS4.Rows - 1
                Form4.MS4.Col = 0
                Form4.MS4.Text = "q (распред.)"
                Form4.MS4.Col = 1
                Form4.MS4.Text = VB6.Format(qrtqf, "0.0000##")
                n = 1
                d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                Form4.MS4.Col = 2
                If sqrtqf = "5/48" Then Form4.MS4.Text = VB6.Format(5 / 48, "0.0################")
                If sqrtqf = "1/4" Then Form4.MS4.Text = VB6.Format(1 / 4, "0.0################")
                d1 = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                If d1 > 0 Then Form4.MS4.Text = Strings.Left(Form4.MS4.Text, d1 - 1) + "." + Strings.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - d1)
                If itrpro <> 0 Then
                    qmaxleft = -qmsle
                    qmaxright = -qmspr
                End If
            End If

            ' After every extra sample except the left-of-position one (l = 1) the override is
            ' cleared, so the next sample uses the grid position again; with l = 1 it is kept
            ' until the matching right-side sample replaces it.
            If l >= 2 And qrtx1 <> 0 Then qrtx1 = 0
            p4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC00000)
            pen1.Color = System.Drawing.ColorTranslator.FromOle(&HC00000)
            ' The curve is drawn only in pass 1, once the scale is known and iop7 is 0. Screen x
            ' maps the piece coordinate back onto the whole length, q = 30 + qb / qsc1 + (isq -
            ' 30) * qsc / qsc1; screen y is k / 2 + qrtq * qscy, so positive values appear below
            ' the axis because GDI+ y grows downward. Example: qb = 4, qsc1 = 10/600, qsc = 4/600,
            ' isq = 180 give q = 30 + 240 + 60 = 330.
            If qscy <> -1 And iop7 = 0 Then
                ' ktip = 1: a filled dot of diameter ktid at each nonzero sample, a line from the
                ' axis at the first and last sample, and a polyline through consecutive samples
                ' using x2/y2 from the previous one.
                If ktip = 1 Then
                    If irisq = 1 Then
                        q = 30 + qb / qsc1 + (isq - 30) * qsc / qsc1
                        If qrtq <> 0 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawEllipse(pen1, CInt(x1 - ktid / 2), CInt(y1 - ktid / 2), CInt(ktid), CInt(ktid))
                            sb = New SolidBrush(Color.FromArgb(255, 0, 0))
                            sb.Color = System.Drawing.ColorTranslator.FromOle(&HC00000)
                            Graf4.FillEllipse(sb, CInt(x1 - ktid / 2), CInt(y1 - ktid / 2), CInt(ktid), CInt(ktid))
                            sb.Dispose()
                        End If
                        If isq = 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawLine(pen1, CInt(q), CInt(k / 2), x1, y1)
                        End If
                        If isq = lw - 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawLine(pen1, CInt(q), CInt(k / 2), x1, y1)
                        End If
                        If isq <> 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawLine(pen1, CInt(x2), CInt(y2), x1, y1)
                        End If
                    End If
                    x2 = CShort(q)
                    y2 = CShort(k / 2 + qrtq * qscy)
                End If
                ' ktip = 2: a line from the axis to every sample plus the outline between samples;
                ' for the right-side sample of an MS5 position (l = 22) the outline segment is
                ' drawn at the previous x, so the jump shows as a vertical step.
                If ktip = 2 Then
                    If irisq = 1 Then
                        q = 30 + qb / qsc1 + (isq - 30) * qsc / qsc1
                        x1 = CInt(q)
                        y1 = CInt(k / 2 + qrtq * qscy)
                        Graf4.DrawLine(pen1, CInt(q), CInt(k / 2), x1, y1)
                        If isq = 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawLine(pen1, CInt(q), CInt(k / 2), x1, y1)
                        End If
                        If isq = lw - 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            Graf4.DrawLine(pen1, CInt(q), CInt(k / 2), x1, y1)
                        End If
                        If isq <> 30 Then
                            x1 = CInt(q)
                            y1 = CInt(k / 2 + qrtq * qscy)
                            If l = 22 Then x1 = x2
                            Graf4.DrawLine(pen1, CInt(x2), CInt(y2), x1, y1)
                        End If
                    End If
                    x2 = CShort(x1)
                    y2 = CShort(k / 2 + qrtq * qscy)
                End If
            End If

            ' With iop7 nonzero the labels and maximum candidates are skipped, but the extreme
            ' tracking at label 69 still runs.
            If iop7 <> 0 Then GoTo 69
            p4.ForeColor = System.Drawing.Color.Black
            ' At the first sample a negative value is labelled 15 pixels above its point, while a
            ' positive one only becomes a candidate for the single maximum label printed after
            ' both passes. For itrpro above 6 both are skipped at the first sample, except for
            ' itrpro = 7 with Check2(2) checked.
            If isq = 30 And qscy <> -1 And qrtq < 0 Then
                If itrpro = 7 And Check2(2).Checked = True Then GoTo 1003
                If itrpro > 6 And isq = 30 Then GoTo 1000
1003:           y1 = y1 - 15
                If irisq = 1 Then
                    Graf4.DrawString(VB6.Format(qrtq, stoze), q9, Brushes.Black, x1, y1)
                End If
            End If
1000:       If isq = 30 And qscy <> -1 And qrtq > 0 Then
                If itrpro = 7 And Check2(2).Checked = True Then GoTo 1002
                If itrpro > 6 And isq = 30 Then GoTo 1001
1002:           y1 = y1 + 5
                If irisq = 1 Then
                    If qmaxv < qrtq Then
                        qmaxv = qrtq
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If
            End If


1001:       If (l = 2 Or isq = lw - 30 Or l = 22) And qscy <> -1 And qrtq < 0 Then
                x1 = x1 - 3
                y1 = y1 - 15
                If irisq = 1 Then
                    Graf4.DrawString(VB6.Format(qrtq, stoze), q9, Brushes.Black, x1, y1)
                End If
            End If

            If (l = 2 Or isq = lw - 30 Or l = 22) And qscy <> -1 And qrtq > 0 Then
                y1 = y1 + 5
                If irisq = 1 Then
                    If qmaxv < qrtq Then
                        qmaxv = qrtq
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If

            End If

            ' At the fixed-fraction samples (l from 3 to 10, 33 and 333) positive values are
            ' candidates and negative values are labelled 20 pixels above; at the 0.585 point (l =
            ' 44) the value is a candidate whenever Text1(3) + Text1(7) is positive.
            If (l >= 3 And l <= 10 Or l = 33 Or l = 333) And qscy <> -1 And qrtq > 0 Then
                y1 = y1 + 4

                If irisq = 1 Then
                    If qmaxv < qrtq Then
                        qmaxv = qrtq
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If
            End If

            If l = 44 And qscy <> -1 And Val(Text1(3).Text) + Val(Text1(7).Text) > 0 Then
                y1 = y1 + 2
                If irisq = 1 Then
                    If qmaxv < qrtq Then
                        qmaxv = qrtq
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If
            End If
            If (l >= 3 And l <= 10 Or l = 33 Or l = 333) And qscy <> -1 And qrtq < 0 Then
                x1 = x1 - 2
                y1 = y1 - 20
                If irisq = 1 Then
                    Graf4.DrawString(VB6.Format(qrtq, stoze), q9, Brushes.Black, x1, y1)
                End If
            End If
69:         If qscy <> -1 And qrtq < 0 And qrmmax1 > qrtq Then
                ' Most negative value so far and its position; the screen point is kept only in
                ' pass 1, and qrmmaxi columns 1 and 2 are filled for itrpro1 in ipodp mode or
                ' itrpro otherwise, never for index 0.
                qrmmax1 = qrtq
                qrmmax2 = qrtx
                If irisq = 1 Then
                    Pmax11 = x1
                    Pmax22 = y1
                End If
                If ipodp = 1 Then
                    itr = itrpro1
                Else
                    itr = itrpro
                End If
                If itr <> 0 Then
                    qrmmaxi(itr, 1) = qrtq
                    qrmmaxi(itr, 2) = qrtx
                End If
            End If

            ' Largest positive value and its position, which is also offered as the maximum label
            ' candidate and stored in qrmmaxi columns 3 and 4.
            If qscy <> -1 And qrtq > 0 And qrmmax3 < qrtq Then
                qrmmax3 = qrtq
                qrmmax4 = qrtx
                If irisq = 1 Then
                    If qmaxv < qrmmax3 Then
                        qmaxv = qrmmax3
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If
                If ipodp = 1 Then
                    itr = itrpro1
                Else
                    itr = itrpro
                End If
                If itr <> 0 Then
                    qrmmaxi(itr, 3) = qrtq
                    qrmmaxi(itr, 4) = qrtx
                End If
            End If
            ' The extremes times 100000 are stored per pass, in qrmmaxi columns 5 and 6 from pass
            ' 1 and 11 and 12 from pass 2; since qrmmax1 and qrmmax3 are not reset between passes,
            ' the pass 2 figures cover both. Example: a minimum of -2.5 gives -250000.
            If irisq = 1 Then
                qrmmaxcrc1 = qrmmax1 * 100000
                qrmmaxcrc2 = qrmmax3 * 100000
                If itrpro > 0 Then
                    qrmmaxi(itrpro, 5) = qrmmaxcrc1
                    qrmmaxi(itrpro, 6) = qrmmaxcrc2
                End If
            End If
            If irisq = 2 Then
                qrmmaxcrc1_ = qrmmax1 * 100000
                qrmmaxcrc2_ = qrmmax3 * 100000
                If itrpro > 0 Then
                    qrmmaxi(itrpro, 11) = qrmmaxcrc1_
                    qrmmaxi(itrpro, 12) = qrmmaxcrc2_
                End If
            End If


            ' After a fixed-fraction sample, l tells which check fired and the jump resumes the
            ' chain of checks just after it, so several such positions inside one step are each
            ' sampled in turn: 3 resumes at 30, 33 at 31, 44 at 41, 4 at 40, 333 at 32, and 5 to
            ' 10 at 42 to 47.
            If l = 3 Then l = 0 : GoTo 30
            If l = 33 Then l = 0 : GoTo 31
            If l = 333 Then l = 0 : GoTo 32
            If l = 4 Then l = 0 : GoTo 40
            If l = 44 Then l = 0 : GoTo 41
            If l = 5 Then l = 0 : GoTo 42
            If l = 6 Then l = 0 : GoTo 43
            If l = 7 Then l = 0 : GoTo 44
            If l = 8 Then l = 0 : GoTo 45
            If l = 9 Then l = 0 : GoTo 46
            If l = 10 Then l = 0 : GoTo 47

            ' Here l = 0 follows a regular sample or the left side of a row position; h = 1 marks
            ' the forced last sample, for which row positions are not searched again.
            l = 0
            If h = 1 Then GoTo 10
            ' Row positions from MS1: when position a lies strictly between this sample and the
            ' next (or equals this one), a - 0.001 is sampled at the pixel just before a (l = 1)
            ' and, on the next visit, a + 0.001 at the pixel just after it (l = 2), so the jump is
            ' drawn steeply. Example: qsc = 0.0625 and a = 5 give pixel 109 with x = 4.999, then
            ' pixel 111 with x = 5.001, and regular stepping continues from 111.
            For b = 1 To MS1.Rows - 2
                MS1.Row = b
                MS1.Col = 3
                If MS1.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 6
                If MS1.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 6
                MS1.Col = 2
                If (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc > Val(MS1.Text) And _
                    (isq - 30) * qsc < Val(MS1.Text) Or _
                    (isq - 30) * qsc = Val(MS1.Text) Then
                    ' If isq already sits on the pixel just before a, normally because the left
                    ' sample was just taken, the right side is sampled next.
                    If isq = Fix(Val(MS1.Text) / qsc + 30 - 1) Then
                        isq = CShort(Val(MS1.Text) / qsc + 30 + 1)
                        l = 2
                        qrtx1 = Val(MS1.Text) + 0.001
                        ' A position past qpril has no right side to sample; the MS1 search stops
                        ' and the MS5 search runs.
                        If qrtx1 > qpril Then
                            l = 0
                            qrtx1 = 0
                            Exit For
                        End If
                        GoTo 3
                    End If
                    ' Left side: isq moves to the pixel just before a and the exact position
                    ' becomes a - 0.001.
                    isq = CShort(Fix(Val(MS1.Text) / qsc + 30 - 1))
                    qrtx1 = Val(MS1.Text) - 0.001
                    If qrtx1 + 0.002 > qpril Then qrtx = qpril
                    l = 1
                    GoTo 3
                End If
6:          Next b

            ' MS5 positions get the same left/right pair, both marked l = 22, which the ktip = 2
            ' outline uses to draw the step vertically.
            For b = 1 To MS5.Rows - 2
                MS5.Row = b
                MS5.Col = 3
                If MS5.Text = "0" And irisq = 1 And Ch3.Checked = False Then GoTo 131
                If MS5.Text = "1" And irisq = 1 And Ch4.Checked = False Then GoTo 131
                MS5.Col = 2
                If (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc > Val(MS5.Text) And _
                    (isq - 30) * qsc < Val(MS5.Text) Or _
                    (isq - 30) * qsc = Val(MS5.Text) Then
                    If isq = Fix(Val(MS5.Text) / qsc + 30 - 1) Then
                        isq = CShort(Val(MS5.Text) / qsc + 30 + 1)
                        l = 22
                        qrtx1 = Val(MS5.Text) + 0.001
                        If qrtx1 > qpril Then
                            l = 0
                            qrtx1 = 0
                            Exit For
                        End If
                        GoTo 3
                    End If
                    isq = CShort(Fix(Val(MS5.Text) / qsc + 30 - 1))
                    qrtx1 = Val(MS5.Text) - 0.001
                    If qrtx1 + 0.002 > qpril Then qrtx = qpril
                    l = 22
                    GoTo 3
                End If
131:        Next b
10:
            ' qprip is reused as a sum of text fields that switches the midpoint sample on; which
            ' fields count depends on the pass and on Ch3/Ch4, as in the row filters. This
            ' midpoint check is the template for all the fixed-fraction checks: if qpril / 2 lies
            ' between this sample's position and the next, isq jumps to its pixel, qrtx1 takes the
            ' exact position and the sample is repeated from label 3.
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text10.Text) + qrtqsv + Val(Text100.Text) + Val(Text1(3).Text) + Val(Text1(7).Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text10.Text) + qrtqsv + Val(Text1(3).Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text100.Text) + Val(Text1(7).Text)
            If (_Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Or _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True) And qprip > 0 Then
                If (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc > qpril / 2 And _
                    (isq - 30) * qsc < qpril / 2 Or _
                    isq = Fix(qpril / 2 / qsc + 30) Then
                    isq = CShort(Fix(qpril / 2 / qsc + 30))
                    qrtx1 = qpril / 2
                    l = 3
                    GoTo 3
                End If
            End If

30:         If (_Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Or _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True) And qprip > 0 And itrpro > 6 And itrpro < 12 Then

                ' For itrpro 7 to 11, q1 is a position built from qrmax(itrpro, 1), qrmax(itrpro,
                ' 2) and the slope of the end line: (qrmax1 + slope) / (|qrmax1| + |qrmax2|) *
                ' qpril. Example: qmspr - qmsle = 2, qpril = 10 and qrmax values 3 and -5 give (3
                ' + 0.2) / 8 * 10 = 4. A position whose pixel falls outside 30 to lw - 30 is
                ' skipped.
                q1 = (qmspr - qmsle) / qpril
                q1 = (qrmax(itrpro, 1) + q1) / (Math.Abs(qrmax(itrpro, 1)) + Math.Abs(qrmax(itrpro, 2))) * qpril
                If (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc > q1 And _
                    (isq - 30) * qsc < q1 Or _
                    isq = Fix(q1 / qsc + 30) Then
                    h1 = CShort(Fix(q1 / qsc + 30))
                    If h1 > lw - 30 Or h1 < 30 Then GoTo 31

                    isq = CShort(Fix(q1 / qsc + 30))
                    qrtx1 = q1
                    l = 33
                    GoTo 3
                End If
            End If

31:         If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 Then

                ' Fixed fractions of qpril are sampled the same way, 0.585 here (l = 44) and 0.625
                ' next (l = 4); q1 is the next sample's position, q2 this one's and q3 the
                ' target's pixel. Example: qpril = 10 puts this point at x = 5.85.
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.585 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.585 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix(0.585 * qpril / qsc + 30))
                    qrtx1 = 0.585 * qpril
                    l = 44
                    GoTo 3
                End If
            End If

41:         If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 Then

                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.625 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.625 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix(0.625 * qpril / qsc + 30))
                    qrtx1 = 0.625 * qpril
                    l = 4
                    GoTo 3
                End If
            End If

40:         If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 And qprip > 0 And itrpro = 7 Then
                ' In the Combo6 case with itrpro = 7 one more computed position is sampled (l =
                ' 333), skipped when its pixel lies outside the plot.
                If Combo6.SelectedIndex = 0 And qmspr <> 0 And Check2(3).Checked = False And itrpro = 7 Then
                    q1 = (qmspr - -qmspr / 2) / qpril
                    q1 = (qrmax(itrpro, 1) + q1) / (Math.Abs(qrmax(itrpro, 1)) + Math.Abs(qrmax(itrpro, 2))) * qpril
                    If (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc > q1 And _
                        (isq - 30) * qsc < q1 Or _
                        isq = Fix(q1 / qsc + 30) Then
                        isq = CShort(Fix(q1 / qsc + 30))
                        If isq > lw - 30 Or isq < 30 Then GoTo 32
                        qrtx1 = q1
                        l = 333
                        GoTo 3
                    End If
                End If
            End If

32:
            ' The remaining checks switch on sums of Text14/Text140 or Text16/Text160 chosen by
            ' pass and Ch3/Ch4, and on whether Tb4 item 3 or 4 is visible. Here 0.5774 * qpril is
            ' sampled (l = 5) and next its mirror from the other end (l = 6); qpril = 10 gives
            ' 5.774 and 4.226.
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text14.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text140.Text)
            If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 And Tb4.Items(3).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.5774 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.5774 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                     isq = q3 Then
                    isq = CShort(Fix(0.5774 * qpril / qsc + 30))
                    qrtx1 = 0.5774 * qpril
                    l = 5
                    GoTo 3
                End If
            End If

42:         If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text16.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text160.Text)
            If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 And Tb4.Items(4).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = qpril - 0.5774 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix((qpril - 0.5774 * qpril) / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix((qpril - 0.5774 * qpril) / qsc + 30))
                    qrtx1 = qpril - 0.5774 * qpril
                    l = 6
                    GoTo 3
                End If
            End If

43:         If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text14.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text140.Text)
            ' Button2 with Button5: 0.548 * qpril (l = 7) and its mirror qpril - 0.548 * qpril (l
            ' = 8).
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True And qprip > 0 And Tb4.Items(3).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.548 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.548 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix(0.548 * qpril / qsc + 30))
                    qrtx1 = 0.548 * qpril
                    l = 7
                    GoTo 3
                End If
            End If

44:         If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text16.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text160.Text)
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True And qprip > 0 And Tb4.Items(4).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = qpril - 0.548 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix((qpril - 0.548 * qpril) / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix((qpril - 0.548 * qpril) / qsc + 30))
                    qrtx1 = qpril - 0.548 * qpril
                    l = 8
                    GoTo 3
                End If
            End If

45:
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text14.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text140.Text)
            ' Button2 with Button4: 0.671 * qpril with Tb4 item 3 (l = 9) and 0.553 * qpril with
            ' item 4 (l = 10); neither has a mirrored counterpart.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 And Tb4.Items(3).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.671 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.671 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix(0.671 * qpril / qsc + 30))
                    qrtx1 = 0.671 * qpril
                    l = 9
                    GoTo 3
                End If
            End If

46:
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then qprip = Val(Text16.Text)
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then qprip = Val(Text160.Text)
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And qprip > 0 And Tb4.Items(4).Visible = True Then
                q1 = (isq + kmas * pr1 / Val(Text1(2).Text) - 30) * qsc
                q11 = 0.553 * qpril
                q2 = (isq - 30) * qsc
                q3 = Fix(0.553 * qpril / qsc + 30)
                If q1 > q11 And _
                    q2 < q11 Or _
                    isq = q3 Then
                    isq = CShort(Fix(0.553 * qpril / qsc + 30))
                    qrtx1 = 0.553 * qpril
                    l = 10
                    GoTo 3
                End If
            End If

47:         If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Then
                ' isharnir is refreshed at every sample from the Button1/Button4 pair.
                isharnir = 1
            Else
                isharnir = 0
            End If

            ' A second extreme update after the extra-sample checks; unlike the one at label 69 it
            ' also runs in ipodp mode when no scale is known yet.
            If (ipodp = 1 Or qscy <> -1) And qrtq < 0 And qrmmax1 > qrtq Then
                qrmmax1 = qrtq
                qrmmax2 = qrtx
                If irisq = 1 Then Pmax11 = x1 : Pmax22 = y1
                If ipodp = 1 Then
                    itr = itrpro1
                Else
                    itr = itrpro
                End If
                If itr <> 0 Then
                    qrmmaxi(itr, 1) = qrtq
                    qrmmaxi(itr, 2) = qrtx
                End If
            End If
            If (ipodp = 1 Or qscy <> -1) And qrtq > 0 And qrmmax3 < qrtq Then
                qrmmax3 = qrtq
                qrmmax4 = qrtx
                If irisq = 1 Then
                    If qmaxv < qrmmax3 Then
                        qmaxv = qrmmax3
                        qmaxx = qrtx
                        Pmax1 = x1
                        Pmax2 = y1
                    End If
                End If
                If ipodp = 1 Then
                    itr = itrpro1
                Else
                    itr = itrpro
                End If
                If itr <> 0 Then
                    qrmmaxi(itr, 3) = qrtq
                    qrmmaxi(itr, 4) = qrtx
                End If
            End If

            If irisq = 1 Then
                qrmmaxcrc1 = qrmmax1 * 100000
                qrmmaxcrc2 = qrmmax3 * 100000
                If itrpro > 0 Then
                    qrmmaxi(itrpro, 5) = qrmmaxcrc1
                    qrmmaxi(itrpro, 6) = qrmmaxcrc2
                End If
            End If
            If irisq = 2 Then
                qrmmaxcrc1_ = qrmmax1 * 100000
                qrmmaxcrc2_ = qrmmax3 * 100000
                If itrpro > 0 Then
                    qrmmaxi(itrpro, 11) = qrmmaxcrc1_
                    qrmmaxi(itrpro, 12) = qrmmaxcrc2_
                End If
            End If

            ' If the next step would overshoot lw - 30, one more sample is forced exactly at lw -
            ' 30, with h counting it. Example: lw = 660, step 12, isq = 624: 636 > 630, so 630 is
            ' sampled and the loop then ends.
            If isq + kmas * pr1 / Val(Text1(2).Text) > lw - 30 And isq <> lw - 30 Then isq = lw - 30 : h = h + 1 : GoTo 3
        Next
        ' The magnitudes of qmz1_all and qmz2_all are included, so the fitted scale also covers
        ' them.
        If Math.Abs(qmz1_all) > qrtmmax Then qrtmmax = Math.Abs(qmz1_all)
        If Math.Abs(qmz2_all) > qrtmmax Then qrtmmax = Math.Abs(qmz2_all)
        ' With every sample zero there is nothing to scale, and the pass ends without a drawing
        ' run.
        If qrtmmax = 0 Then GoTo 5
        ' After a measuring run the scale fits the largest magnitude into half the height less 20
        ' pixels: k = 300 and qrtmmax = 13 give (300 - 40) / 2 / 13 = 10 pixels per unit. Without
        ' ipodp the same pass reruns from label 1 to draw with it.
        If qscy = -1 Then
            qscy = (k - 40) / 2 / qrtmmax
            If ipodp = 0 Then GoTo 1
        End If
        ' In ipodp mode no redraw follows: qsc1x keeps the smallest scale found by any measuring
        ' run, runs with itrpro nonzero start from it, and qscy is set to 0.
        If ipodp <> 0 Then
            If qsc1x = 0 Then
                qsc1x = qscy
            Else
                If qscy < qsc1x Then qsc1x = qscy
            End If
            qscy = 0
        End If
5:      If irisq = 1 Then irisq = 2 : GoTo 200

        ' After both passes the largest positive value from pass 1 is printed once at its stored
        ' point; this is skipped when qmpre still holds the same value from an earlier call, or
        ' for itrpro = 6 when the value lies at x = Text1(2).
        If iop7 = 0 And qscy <> -1 And qmaxv > 0 Then
            x1 = CInt(Pmax1)
            y1 = CInt(Pmax2)
            If qmpre = qmaxv Then GoTo 70
            If itrpro = 6 And qmaxx = Val(Text1(2).Text) Then GoTo 70
            y1 = y1 + 0
            Graf4.DrawString(VB6.Format(qmaxv, stoze), q9, Brushes.Black, x1, y1)
            qmpre = qmaxv
        End If

70:
        ' qrmmaxi columns 7 to 10 receive the end sums for the current piece; for itrpro 6 and 12
        ' both these columns and the fields are forced to 0.
        If itrpro > 0 Then
            qrmmaxi(itrpro, 7) = qmaxleftall
            qrmmaxi(itrpro, 8) = qmaxrightall
            qrmmaxi(itrpro, 9) = qmaxleft
            qrmmaxi(itrpro, 10) = qmaxright
            If itrpro = 6 Or itrpro = 12 Then
                qrmmaxi(itrpro, 7) = 0
                qrmmaxi(itrpro, 9) = 0
                qmaxleftall = 0
                qmaxleft = 0
                qrmmaxi(itrpro, 8) = 0
                qrmmaxi(itrpro, 10) = 0
                qmaxrightall = 0
                qmaxright = 0

                qrmmaxi(itrpro, 8) = 0
                qrmmaxi(itrpro, 10) = 0
                qmaxrightall = 0
                qmaxright = 0
                qrmmaxi(itrpro, 9) = 0
                qmaxleftall = 0
                qmaxleft = 0
            End If
        End If
        ' qmaxleft and qmaxright become the differences between the MS3-mode sums and the
        ' Form4-mode sums; qmaxleftall = -3 and qmaxleft = -1.92 give -1.08.
        If qmaxleftall - qmaxleft = 0 Then qmaxleft = 0 Else qmaxleft = qmaxleftall - qmaxleft

        If qmaxrightall - qmaxright = 0 Then qmaxright = 0 Else qmaxright = qmaxrightall - qmaxright

        ' The crc figures likewise become the absolute change from pass 1 to pass 2: -250000 and
        ' -310000 give 60000.
        If qrmmaxcrc1_ - qrmmaxcrc1 = 0 Then qrmmaxcrc1 = 0 Else qrmmaxcrc1 = Math.Abs(qrmmaxcrc1_ - qrmmaxcrc1)
        If qrmmaxcrc2_ - qrmmaxcrc2 = 0 Then qrmmaxcrc2 = 0 Else qrmmaxcrc2 = Math.Abs(qrmmaxcrc2_ - qrmmaxcrc2)

        ' The zapoms routines run after all the results above are in place.
        Call zapoms4_()
        Call zapoms5_()
        Call zapoms3()
        ' The grid hidden at the start is shown again only when kpod is 0; p4 then gets img4 back.
        If kpod = 0 And l9 = 1 Then MS1.Visible = True
        If kpod = 0 And l9 = 4 Then MS4.Visible = True
        If kpod = 0 And l9 = 5 Then MS5.Visible = True
        If kpod = 0 And l9 = 6 Then MS6.Visible = True
        p4.Image = img4

999:    q9.Dispose()
    End Sub

End Class
End Namespace
