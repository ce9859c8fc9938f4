' Draws the shear-force diagram of a beam into picture box p5 and records selected values in
' shared state and in the MS2 grid. ristt reads the span and distributed load from Text1 and point
' loads from MS4 (column 1 magnitude, column 2 position), then sweeps pixel positions from 30 to
' width-30, evaluating shear with either end-fixed or two-support formulas. At each load position
' and each derived position it snaps the sweep, evaluates just left and right, and stores results.
' It runs more than once: an unscaled pass finds the largest magnitude, then the drawing is
' repeated with a vertical scale fitted to that maximum.
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the shear just left (column 0) and just right (column 1) of each MS4 load, times
    ''' 1000 and rounded, in the row matching that load's MS4 row.
    ''' </summary>
    Public WithEvents MS2 As AxMSFlexGridLib.AxMSFlexGrid

    ''' <summary>
    ''' Two-pass sweep; irisq=1 draws, irisq=2 repeats without drawing, and a nonzero qmtrans_tt
    ''' turns the routine into a single evaluation at that position.
    ''' </summary>
    Private Sub ristt()
        Dim i, k, kl, kv, l, lg, j, r As Short
        Dim qm1, qm2, x, y As Short
        Dim qr, qkr, qkr1, qm, qk, qk1, max As Double
        Dim qkr_rstn, qkv, qpos, qm3, qm4, qm5, qm6, qm7, qm8, qtt, qtt1 As Double
        Dim qkr_k, qkr_rst, qtranst0 As Double
        Dim a1 As String
        Dim x1, y1 As Integer
        Dim font1 As System.Drawing.Font
        font1 = New System.Drawing.Font("Times New Roman", 7) 'шрифт 7
        ' qlobb must run first because qlob, tested next, decides whether anything is drawn.
        qlobb() 'длин обл чер

        ' Nothing is drawn or stored when loading is in progress, the length is zero or kmlr is 1.
        If kzagru = 1 Or qlob = 0 Then GoTo 6
        If kmlr = 1 Then GoTo 6

        ' qtranst is cleared once its position has been captured (kv=3), so the original is kept
        ' here and restored at label 1 for the next pass.
        qtranst0 = qtranst
        ' Point-evaluation mode: qrtx1 pins the position, irisq=2 suppresses drawing, and the
        ' first iteration after label 7 writes the shear back into qmtrans_tt and leaves.
        If qmtrans_tt <> 0 Then
            r = p5.Width
            qrtx1 = qmtrans_tt
            qpril = Val(Text1.Item((2)).Text)
            irisq = 2
            GoTo 7
        End If
        ' k remembers which grid was showing so only that one is made visible again at the end,
        ' and only when kpod is 0.
        If MS1.Visible Then k = 1
        If MS4.Visible Then k = 4
        If MS5.Visible Then k = 5
        If MS6.Visible Then k = 6
        MS1.Visible = False
        MS4.Visible = False
        MS5.Visible = False
        MS6.Visible = False
        irisq = 1

1:      qtranst = qtranst0
        ' qm=-1 means no vertical scale yet; that pass only accumulates max, and the qtranst snap
        ' test at 379 also requires a known scale.
        qm = -1
        ' A nonzero itrpro plots one segment of a larger beam, so it reuses the common scale qsc1z
        ' to keep every segment at the same height scale.
        If itrpro <> 0 Then qm = qsc1z
        If irisq = 1 And itrpro = 0 And iop7 = 0 Then Graf5.Clear(Color.White)
        max = 0
2:      l = MS4.Col
        lg = MS4.Row
        qr = 0
        qkr_rstn = 0
        kl = p5.Height
        r = p5.Width
        pen1.Width = 2
        p5.ForeColor = Color.Black
        pen1.Color = Color.Black
        ' Zero axis at mid-height with a 30-pixel margin on each side.
        Graf5.DrawLine(pen1, 30, CSng(kl / 2), r - 30, CSng(kl / 2))
        ' qr sums the lengths of all enabled segments 6 to 12; qkr_rstn captures the sum before
        ' segment itrpro, the offset of this segment along the whole axis.
        For j = 6 To 12
            If itrpro = j Then qkr_rstn = qr
            If Option7.Item(j).Enabled = True Then qr = qr + Val(st12(2, j))
        Next j
        'Если сопоставляем с последней балкой и нижняя активна,
        'то отнимаем внешн.момент
        If Check2.Item(2).Checked Then
            qr = qr - Val(st12(2, 6))
            If itrpro <> 0 Then qkr_rstn = qkr_rstn - Val(st12(2, 6))
        End If
        'Если сопоставляем с последней балкой и верхняя активна,
        'то отнимаем вн.момент
        If Check2.Item(3).Checked = True Then
            qr = qr - Val(st12(2, 12))
        End If

        ' A zero total falls back to this span alone, so qsc is never computed from zero length.
        If qr = 0 Then qr = Val(Text1.Item((2)).Text)
        ' qsc is length per pixel over the drawable width; e.g. total 12 on a 660-pixel box gives
        ' 12/600 = 0.02 per pixel.
        qsc = qr / (r - 60)

        qkr = qr
        qr = 0
        ' Draws a tick at each segment boundary, placed by the cumulative length divided by the
        ' overall scale.
        For j = 6 To 11
            If Option7.Item(j).Enabled = True Then
                qr = qr + Val(st12(2, j))
                If Check2.Item(2).Checked = True And j = 6 Then qr = 0
                If Combo6.SelectedIndex = 0 And _Toolbar3_Button6.Checked = True And itrpro = 0 And ipodp = 0 And j = 7 Then qr = 0

                x1 = 30 + qr / qsc
                y1 = kl / 2 + 5
                Graf5.DrawLine(pen1, CSng(30 + qr / qsc), CSng(kl / 2 - 5), x1, y1)
            End If
        Next j
        ' qkr1 keeps the whole-axis scale while qsc is reset to this span's scale, so values are
        ' computed in local coordinates and plotted in global ones.
        qkr1 = qsc
        qsc = Val(Text1.Item((2)).Text) / (r - 60)
        ' For a standalone beam qkr equals the span, making the sweep step exactly kmas pixels;
        ' otherwise the step grows by total/span.
        If itrpro = 0 Then qkr = Val(Text1.Item((2)).Text)
        qrmaxtt1 = 0
        qrmaxtt2 = 0
        qsc = Val(Text1.Item((2)).Text) / (r - 60)
        qm6 = 0
        qm7 = 0
        qrtx1 = 0
        qm3 = 0
        qm4 = 0
        qtt = 0
        qtt1 = 0
        qm5 = 0
        qm8 = 0
        i = 0
        pen1.Width = 1

        qpril = Val(Text1.Item((2)).Text)
        kv = 0
        qpri1 = qpril
        qpri2 = 0
        ' qkv is subtracted but qpri2 is not read later in this routine.
        qpri2 = qpril - qkv
7:      For isq = 30 To r - 30 Step kmas * qkr / Val(Text1.Item((2)).Text)
3:          qrtq = 0
            qrtqsv = 0

            ' With both buttons checked the beam is treated as fixed at one end: itrpro 6 takes
            ' shear from the right end, others from the left.
            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
                qprip = Val(Text1.Item((11)).Text) + qrtqsv
                ' End values qrmaxtt1 and qrmaxtt2 are accumulated only when the sweep sits
                ' exactly on pixel 30 or r-30.
                If isq = 30 And itrpro <> 6 Then qrmaxtt1 = qprip * qpril + qrmaxtt1
                If isq = 30 And itrpro = 6 Then qrmaxtt1 = 0
                If isq = r - 30 And itrpro <> 6 Then qrmaxtt2 = 0
                If isq = r - 30 And itrpro = 6 Then qrmaxtt2 = -qprip * qpril + qrmaxtt2
                qrtx = (isq - 30) * qsc
                If qrtx1 <> 0 Then qrtx = qrtx1
                ' E.g. q=10, span 6, x=2 gives 10*(6-2) = 40.
                If itrpro <> 6 Then qrtq = qprip * (qpril - qrtx) + qrtq
                If itrpro = 6 Then qrtq = -qprip * qrtx + qrtq
                If Math.Abs(qrtq) > max Then max = Math.Abs(qrtq)
            Else

                qprip = Val(Text1.Item((11)).Text) + qrtqsv
                If isq = 30 Then qrmaxtt1 = qprip * qpril / 2 + qrmaxtt1
                If isq = r - 30 Then qrmaxtt2 = qprip * qpril / 2 + qrmaxtt2
                qrtx = (isq - 30) * qsc
                If qrtx1 <> 0 Then qrtx = qrtx1
                ' Two-support uniform load: q*L/2*(1-2x/L); with q=10, L=6, x=2 this is 30*(1/3) =
                ' 10.
                qrtq = qprip * qpril / 2 * (1 - 2 * qrtx / qpril) + qrtq
                If Math.Abs(qrtq) > max Then max = Math.Abs(qrtq)
            End If

            If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
                ' The last two MS4 rows are never read as loads.
                For j = 1 To MS4.Rows - 2
                    MS4.Row = j
                    MS4.Col = 2
                    qpos = Val(MS4.Text)
                    MS4.Col = 1
                    qprip = Val(MS4.Text)
                    If isq = 30 And itrpro <> 6 Then qrmaxtt1 = qprip + qrmaxtt1
                    If isq = 30 And itrpro = 6 And qpos = qpril Then qrmaxtt1 = qprip + qrmaxtt1
                    If isq = r - 30 And qpos = qpril And itrpro <> 6 Then qrmaxtt2 = qprip + qrmaxtt2
                    If isq = r - 30 And itrpro = 6 Then qrmaxtt2 = qprip + qrmaxtt2
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    ' A load counts only on the side of the fixed end measured from, so loads the
                    ' section has passed drop out.
                    If qrtx <= qpos And itrpro <> 6 Then qrtq = qprip + qrtq
                    If qrtx >= qpos And itrpro = 6 Then qrtq = qprip + qrtq
                    If Math.Abs(qrtq) > max Then max = Math.Abs(qrtq)
                Next j
            Else
                For j = 1 To MS4.Rows - 2
                    MS4.Row = j
                    MS4.Col = 2
                    qpos = Val(MS4.Text)
                    MS4.Col = 1
                    qprip = Val(MS4.Text) 'чтение потока
                    ' Each load splits into end reactions by lever arm; e.g. P=12 at 4 on span 6
                    ' gives 4 at the left end and 8 at the right.
                    If isq = 30 Then qrmaxtt1 = qprip * (qpril - qpos) / qpril + qrmaxtt1
                    If isq = r - 30 Then qrmaxtt2 = qprip * qpos / qpril + qrmaxtt2
                    qrtx = (isq - 30) * qsc
                    If qrtx1 <> 0 Then qrtx = qrtx1
                    ' Shear is +P*(L-a)/L left of the load and -P*a/L right of it; at x=2 the load
                    ' above adds 4, so with the uniform load the total is 14.
                    If qrtx <= qpos Then
                        qrtq = qprip * (qpril - qpos) / qpril + qrtq
                    Else
                        qrtq = -qprip * qpos / qpril + qrtq
                    End If
                    If Math.Abs(qrtq) > max Then max = Math.Abs(qrtq)
                Next j
            End If

            ' In point-evaluation mode the result goes back through qmtrans_tt and qmtrans_t1
            ' flags it as computed.
            If qmtrans_tt <> 0 Then
                qmtrans_t1 = 1
                qmtrans_tt = qrtq
                GoTo 6
            Else
                ' The forced position is dropped after the right-side evaluation so later steps
                ' use pixel positions again.
                If kv = 2 And qrtx1 <> 0 Then qrtx1 = 0
                p5.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000) 'цвет = зеленый
                pen1.Color = System.Drawing.ColorTranslator.FromOle(&H8000) 'цвет = зеленый

                ' Plotting needs a known scale; iop7 nonzero suppresses it.
                If qm <> -1 And iop7 = 0 Then
                    If ktip = 1 Then
                        If irisq = 1 Then
                            ' Maps the local pixel into the whole-axis frame: offset of earlier
                            ' segments plus local length, both divided by the global scale.
                            q = 30 + qkr_rstn / qkr1 + (isq - 30) * qsc / qkr1
                            x1 = q
                            y1 = kl / 2 + qrtq * qm
                            Graf5.DrawEllipse(pen1, CSng(q - ktid / 2), CSng(kl / 2 + qrtq * qm - ktid / 2), ktid, ktid)
                            Dim myBrush As New SolidBrush(Color.FromArgb(255, 0, 0))
                            myBrush.Color = System.Drawing.ColorTranslator.FromOle(&H8000) 'цвет = зеленый
                            Graf5.FillEllipse(myBrush, CSng(q - ktid / 2), CSng(kl / 2 + qrtq * qm - ktid / 2), ktid, ktid)

                            If isq = 30 Then
                                x1 = q
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, CSng(q), CSng(kl / 2), x1, y1)
                            End If
                            If isq = r - 30 Then
                                x1 = q
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, CSng(q), CSng(kl / 2), x1, y1)
                            End If
                            If isq <> 30 Then
                                x1 = q
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, x, y, x1, y1)

                            End If
                        End If

                        x = q
                        y = kl / 2 + qrtq * qm
                    End If
                    ' ktip 2 draws a vertical hatch line from the axis at every step plus the
                    ' outline; ktip 1 draws dots joined by lines.
                    If ktip = 2 Then
                        If irisq = 1 Then
                            q = 30 + qkr_rstn / qkr1 + (isq - 30) * qsc / qkr1

                            x1 = q
                            y1 = kl / 2 + qrtq * qm
                            Graf5.DrawLine(pen1, CSng(q), CSng(kl / 2), x1, y1)
                            If isq = 30 Then

                                x1 = q
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, CSng(q), CSng(kl / 2), x1, y1)
                            End If
                            If isq = r - 30 Then
                                x1 = q
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, CSng(q), CSng(kl / 2), x1, y1)

                            End If
                            If isq <> 30 Then
                                x1 = q
                                ' On the right side of a load x1 keeps the previous x, so the jump
                                ' is drawn as a vertical step.
                                If kv = 2 Then x1 = x
                                y1 = kl / 2 + qrtq * qm
                                Graf5.DrawLine(pen1, x, y, x1, y1)
                            End If
                        End If
                        x = x1
                        y = kl / 2 + qrtq * qm
                    End If

                End If
            End If

            ' печать текующих значений интерполяции
            If qm <> -1 And iop7 = 0 Then
                If irisq = 1 Then
                    p5.ForeColor = System.Drawing.Color.Black
                    ' Values are printed at both ends and at a load where the right value exceeds
                    ' the one before the snap, above or below the curve by sign.
                    If (isq = 30 Or kv = 2 And qrtq > qk Or isq = r - 30) And qrtq > 0 Then
                        y1 = y1 + 5
                        Graf5.DrawString(VB6.Format(qrtq, stoze), font1, Brushes.Black, x1, y1)
                    End If
                    If (kv = 2 And qrtq < qk Or isq = r - 30 Or isq = 30) And qrtq < 0 Then
                        x1 = x1 - 3
                        y1 = y1 - 15
                        Graf5.DrawString(VB6.Format(qrtq, stoze), font1, Brushes.Black, x1, y1)
                    End If

                End If

                ' The left-side value and its label position are held in qk1, qm1 and qm2 until
                ' the right side is known.
                If kv = 1 And qrtq > 0 Then
                    qm2 = y1 + 50
                    qm1 = x1
                    qk1 = qrtq
                End If
                If kv = 1 And qrtq < 0 Then
                    qm2 = y1 - 25
                    qm1 = x1 - 20
                    qk1 = qrtq
                End If
                'если знаения s в одной точки, т.е изломах то пересчет коорд.
                If kv = 2 And Math.Abs(qk1) > Math.Abs(qrtq) Then
                    x1 = qm1
                    y1 = qm2
                    If irisq = 1 Then Graf5.DrawString(VB6.Format(qk1, stoze), font1, Brushes.Black, x1, y1)
                End If
            End If

            ' Even kv codes capture the shear at a derived position; every code 4-19 then moves
            ' isq one pixel on so the same position is not caught again.
            If kv = 4 Then
                qm6 = qrtq
                isq = isq + 1
            End If
            If kv = 5 Then isq = isq + 1
            If kv = 6 Then isq = isq + 1  'SEARCH A_MAX
            If kv = 6 Then
                qm7 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 7 Then isq = isq + 1
            If kv = 3 Then
                qtranst1 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 8 Then
                qm3 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 9 Then isq = isq + 1
            If kv = 10 Then
                qm4 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 11 Then isq = isq + 1
            If kv = 12 Then
                qtt = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 13 Then isq = isq + 1
            If kv = 14 Then
                qtt1 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 15 Then isq = isq + 1
            If kv = 16 Then
                qm5 = qrtq  'Изгиб.моменты сплошной осн
                isq = isq + 1
            End If
            If kv = 17 Then isq = isq + 1
            If kv = 18 Then
                qm8 = qrtq
                isq = isq + 1
            End If
            If kv = 19 Then isq = isq + 1

            ' MS2.Row was set from MS4.Row at the snap, so both sides of a load land in that
            ' load's row.
            If kv = 1 Then
                MS2.Col = 0 'запис эплюры попер в баз
                MS2.Text = VB6.Format(qrtq * 1000, "0")
            End If
            If kv = 2 Then
                MS2.Col = 1 'запис эплюры попер в баз
                MS2.Text = VB6.Format(qrtq * 1000, "0")
            End If

            ' After the final snap to r-30 (i=1) the position search is skipped so the endpoint is
            ' evaluated once more.
            If i = 1 Then GoTo 5
            kv = 0
            ' Rows up to Rows-2 are loads; Rows-1 is qtranst; Rows+0 to Rows+15 are positions
            ' derived from Text1 items 0, 20 and 25 at multiples 1, 2, 2.4 and 3, plus mirrored
            ' copies measured from the far end.
            For lg = 1 To MS4.Rows + 15
                If lg <= MS4.Rows - 2 Then
                    MS4.Row = lg
                    MS4.Col = 2
                    a1 = MS4.Text
                Else
                    ' A zero qtranst yields no position to search.
                    If lg = MS4.Rows - 1 And qtranst <> 0 Then a1 = Str(qtranst)
                    If lg = MS4.Rows - 1 And qtranst = 0 Then Continue For
                    If lg = MS4.Rows + 12 Then a1 = Str(Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100)
                    If lg = MS4.Rows + 13 Then a1 = Str(Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100)
                    If _Toolbar3_Button6.Checked = False Then
                        If lg = MS4.Rows + 14 Then a1 = Str(qpril - Val(Text1.Item((0)).Text) + Val(Text1.Item((20)).Text) / 100)
                        If lg = MS4.Rows + 15 Then a1 = Str(qpril - Val(Text1.Item((0)).Text) + Val(Text1.Item((25)).Text) / 100)
                    End If
                    If lg = MS4.Rows + 0 Then a1 = Str(3 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                    If lg = MS4.Rows + 1 Then a1 = Str(3 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                    If _Toolbar3_Button6.Checked = False Then
                        If lg = MS4.Rows + 2 Then a1 = Str(qpril - 3 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                        If lg = MS4.Rows + 3 Then a1 = Str(qpril - 3 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                    End If
                    If lg = MS4.Rows + 8 Then a1 = Str(2 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                    If lg = MS4.Rows + 9 Then a1 = Str(2 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                    If _Toolbar3_Button6.Checked = False Then
                        If lg = MS4.Rows + 10 Then a1 = Str(qpril - 2 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                        If lg = MS4.Rows + 11 Then a1 = Str(qpril - 2 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                    End If
                    If lg = MS4.Rows + 4 Then a1 = Str(2.4 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                    If lg = MS4.Rows + 5 Then a1 = Str(2.4 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                    ' With Button6 checked, mirrored positions are skipped, including Rows+6 and
                    ' Rows+7 here.
                    If _Toolbar3_Button6.Checked = True Then GoTo 4
                    If lg = MS4.Rows + 6 Then a1 = Str(qpril - 2.4 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((20)).Text) / 100))
                    If lg = MS4.Rows + 7 Then a1 = Str(qpril - 2.4 * (Val(Text1.Item((0)).Text) - Val(Text1.Item((25)).Text) / 100))
                End If

4:              qkr_k = (isq + kmas * qkr / Val(Text1.Item((2)).Text) - 30) * qsc
                qkr_rst = (isq - 30) * qsc

                ' Snap when the position lies strictly inside the step interval, or, for qtranst
                ' with a known scale, once the sweep has reached or passed it.
                If (isq + kmas * qkr / Val(Text1.Item((2)).Text) - 30) * qsc > Val(a1) And _
                    (isq - 30) * qsc < Val(a1) Or _
                        qtranst <> 0 And lg = MS4.Rows - 1 And _
                            (isq - 30) * qsc >= qtranst And qm <> -1 Then
                    ' Second visit to a load: isq sits one pixel before it, so it moves one pixel
                    ' past and evaluates at a1+0.001 with kv=2.
                    If isq = (Fix(Val(a1) / qsc + 30 - 1)) And lg <= MS4.Rows - 2 Then
                        isq = Val(a1) / qsc + 30 + 1
                        kv = 2
                        MS2.Row = MS4.Row
                        qrtx1 = Val(a1) + 0.001
                        GoTo 3
                    ElseIf lg <= MS4.Rows - 2 Then
                        ' First visit: isq moves one pixel before the load and the value is forced
                        ' to a1-0.001, giving the left side of the jump.
                        isq = Fix(Val(a1) / qsc + 30 - 1)
                        qrtx1 = Val(a1) - 0.001
                        MS2.Row = MS4.Row
                    Else
                        ' Derived positions snap to their own pixel, and one landing on the left
                        ' margin is skipped.
                        isq = Fix(Val(a1) / qsc + 30)
                        If isq = 30 Then Continue For
                    End If
                    qk = qrtq
                    kv = 1

                    ' Each derived row maps to a kv code; the code decides which variable receives
                    ' the value and whether isq just advances.
                    If lg = MS4.Rows - 1 Then kv = 3 : qtranst = 0
                    If lg = MS4.Rows + 0 Then kv = 8
                    If lg = MS4.Rows + 1 Then kv = 9
                    If lg = MS4.Rows + 2 Then kv = 10
                    If lg = MS4.Rows + 3 Then kv = 11
                    If lg = MS4.Rows + 4 Then kv = 16
                    If lg = MS4.Rows + 5 Then kv = 17
                    If lg = MS4.Rows + 6 Then kv = 18
                    If lg = MS4.Rows + 7 Then kv = 19
                    If lg = MS4.Rows + 8 Then kv = 12
                    If lg = MS4.Rows + 9 Then kv = 13
                    If lg = MS4.Rows + 10 Then kv = 14
                    If lg = MS4.Rows + 11 Then kv = 15
                    If lg = MS4.Rows + 12 Then kv = 4
                    If lg = MS4.Rows + 13 Then kv = 5
                    If lg = MS4.Rows + 14 Then kv = 6
                    If lg = MS4.Rows + 15 Then kv = 7
                    GoTo 3
                End If
            Next lg
5:          If isq + kmas * qkr / Val(Text1.Item((2)).Text) > r - 30 And _
                isq <> r - 30 Then
                isq = r - 30
                i = i + 1
                GoTo 3
            End If
        Next isq

        If max <> 0 Then
            ' Scale so the largest magnitude fills half the height less 25 pixels; e.g. height 350
            ' and max 20 give 150/20 = 7.5 pixels per unit, after which label 2 redraws.
            If qm = -1 Then qm = (kl - 50) / 2 / max : If ipodp = 0 Then GoTo 2

            ' For ipodp nonzero the smallest scale across calls is kept in qsc1z and nothing is
            ' drawn, so later segments share one scale.
            If ipodp <> 0 Then
                If qsc1z = 0 Then
                    qsc1z = qm
                Else
                    If qm < qsc1z Then
                        qsc1z = qm
                    End If
                End If

                qm = 0
            End If
        End If


        ' The second pass runs without drawing, starting again from label 1 with qtranst restored
        ' and qm unset.
        If irisq = 1 Then irisq = 2 : GoTo 1
        ' Grid visibility is restored only when kpod is 0.
        If kpod = 0 And k = 1 Then MS1.Visible = True
        If kpod = 0 And k = 4 Then MS4.Visible = True
        If kpod = 0 And k = 5 Then MS5.Visible = True
        If kpod = 0 And k = 6 Then MS6.Visible = True
        ' End reactions are stored per segment index, or in slot 7 for a standalone beam that is
        ' not being sized.
        If itrpro <> 0 Then
            qrmaxt(itrpro, 1) = qrmaxtt1
            qrmaxt(itrpro, 2) = qrmaxtt2
        End If

        If itrpro = 0 And ipodp = 0 Then
            qrmaxt(7, 1) = qrmaxtt1
            qrmaxt(7, 2) = qrmaxtt2
        End If
        ' Puts img5 into p5 after all passes have drawn.
        p5.Image = img5

6:
    End Sub
End Class
End Namespace
