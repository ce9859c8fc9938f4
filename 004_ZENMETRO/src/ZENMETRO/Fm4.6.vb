Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds span moments, support moments and the edge load for a uniformly distributed load to the
    ''' Text3 fields. Each support scheme is tested in a separate If, not an ElseIf, so every block
    ''' whose radio button combination holds contributes its terms. If a block's span ratio is out
    ''' of range, the routine jumps to L0 before raspr1 is called. Terms added by earlier blocks
    ''' stay in the fields.
    ''' </summary>
    Private Sub raspr()
        ' k4 is the width of the current bracket in the loops whose table points are unevenly
        ' spaced.
        Dim k4 As Double
        Dim i1 As Short
        ' x1 is the table index of the bracket's lower point, so entries x1 and x1 + 1 bound the
        ' interpolation. Each loop resets it to -1 first, and every pass advances it at the top,
        ' whether or not the bracket matches. That keeps it in step with i1 without being computed
        ' from it.
        Dim x1 As Short
        ' k21 and k22 come from the ad and ak tables, k23 from bk or bd, and k24 from bd. k25 is
        ' the total load qr × qlx × qly.
        Dim k21, k22, k23, k24, k25 As Double
        'Делаем Прямоугольное распределение
        'Сначала для квадратных
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button3.Checked) Or (__Tb1_0_Button1.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            ' Only the lower limit on Ly/Lx is checked for this scheme.
            If qly / qlx < 0.3 Then
                ' Label9 gets a message saying that this scheme, under a distributed load, needs
                ' Ly/Lx of at least 0.3. Nothing in the Text3 fields is cleared on this path, so
                ' any totals already there stay visible next to the message.
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                ' The OLE colour &HC0 is stored in BGR order, so it is red 192 with no green or
                ' blue, a dark red.
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                ' Every failure branch in this routine sets this pair the same way: Image2 shown
                ' and Image1 hidden, together with the red message.
                Image2.Visible = True
                Image1.Visible = False
                ' Enabling Timer2 starts its Tick events at the interval set on the control. The
                ' routine does not wait for them, because the jump to L0 follows at once.
                Timer2.Enabled = True
                ' raspr only ever sets ifix to 1 and never resets it to 0.
                ifix = 1
                ' Jumping to L0 skips every remaining scheme block and the call to raspr1.
                GoTo L0
            End If
            ' These are the table points for Ly/Lx = 0.3, 0.4 … 1.0. There are eight entries, one
            ' more than the seven brackets, so x1 + 1 never goes past index 7. Entries beyond
            ' index 7 are left from earlier blocks and are never read here.
            ad(0) = 0.0256
            ' The ad values rise steadily from 0.0256 at Ly/Lx = 0.3 to 0.1108 at 1.0. So k21, and
            ' with it the Text3(4) term for fixed qr and qlx, grows as the ratio grows.
            ad(1) = 0.0415
            ad(2) = 0.0575
            ad(3) = 0.0724
            ad(4) = 0.0848
            ad(5) = 0.0922
            ad(6) = 0.1037
            ad(7) = 0.1108
            ' The ak values do not rise steadily. They peak at 0.0207 for Ly/Lx = 0.8 and fall to
            ' 0.0195 at 1.0, so the k22 term can get smaller as the ratio rises past 0.8. Linear
            ' interpolation between neighbouring points is the only shape assumed between entries.
            ak(0) = 0.0082
            ak(1) = 0.0126
            ak(2) = 0.0161
            ak(3) = 0.0184
            ak(4) = 0.0198
            ak(5) = 0.0207
            ak(6) = 0.0202
            ak(7) = 0.0195
            ' x1 starts at -1 so that the first pass through the loop reads table index 0.
            x1 = -1
            ' Brackets exclude their upper bound, and the loop stops at [0.9, 1.0), so a ratio of
            ' exactly 1.0 would match nothing. Lowering qly1 by 0.001 puts it in the last bracket,
            ' and interpolating with qly then gives t = 1, which is the entry for 1.0. qly1 is
            ' assigned only here, so for any other ratio the bracket test assumes qly1 already
            ' equals qly.
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            ' Each pass covers one bracket, [i1/10, (i1 + 1)/10). The brackets do not overlap, so
            ' at most one pass adds terms.
            For i1 = 3 To 9
                ' Here x1 tracks i1 − 3, so pass i1 = 3 reads entries 0 and 1 and pass i1 = 9
                ' reads entries 6 and 7.
                x1 = (x1 + 1)
                ' In VB, / always divides in floating point, so 3 / 10 is 0.3 even though i1 is a
                ' Short. Only Ly/Lx from 0.3 up to 1.0 can match. A ratio above 1.0 passes the
                ' check above but falls in no bracket, so nothing is added and krr is unchanged.
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    ' This is linear interpolation between table points 0.1 apart. For example,
                    ' Ly/Lx = 0.45 gives i1 = 4, x1 = 1 and t = 0.5, so k22 = 0.0126 + 0.5 ×
                    ' (0.0161 − 0.0126) = 0.01435.
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    ' k21 uses the same fraction t as k22. For Ly/Lx = 0.45 it gives 0.0415 + 0.5
                    ' × (0.0575 − 0.0415) = 0.0495, which is the value used in the Text3(4)
                    ' example below.
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' k25 is the total load on the panel, and it is used here only for the edge
                    ' load.
                    k25 = qr * qlx * qly
                    ' Val plus Format "0" makes every output field a running total: the field's
                    ' current value is read back, the new term is added, and the sum is rounded to
                    ' a whole number each time. Val returns 0 for an empty field, so a blank field
                    ' starts at zero. A field that still holds an earlier result is added to. For
                    ' example, k21 = 0.0495, qr = 0.5 and qlx = 6 add 0.0495 × 0.5 × 36 × 100000 =
                    ' 89100.
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    ' In the same Ly/Lx = 0.45 case, with qr = 0.5 and qlx = 6, k22 = 0.01435 adds
                    ' 0.01435 × 0.5 × 36 × 100000 = 25830 to Text3(5).
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    ' The edge load is the total load k25 divided by Lx + 2·Ly. For example, qr =
                    ' 0.5, qlx = 6 and qly = 3 give 9 / 12 × 1000 = 750.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    ' krr counts matched interpolations. A ratio that falls in no bracket leaves
                    ' krr unchanged.
                    krr = krr + 1
                End If
            Next i1
        End If

        'Потом для прямоуг.
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button1.Checked) Or (__Tb1_0_Button3.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            ' Blocks of this kind tabulate Lx/Ly from 1.0 to 2.0. Only the upper limit is checked,
            ' and a ratio below 1.0 matches no bracket, so nothing is added.
            If qlx / qly > 2 Then
                ' This message states the upper limit Lx/Ly ≤ 2.0. The test is strictly greater
                ' than, so a ratio of exactly 2.0 passes it and is handled by the qly1 adjustment
                ' further down.
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' There are four table points, at Lx/Ly = 1.0, 1.2, 1.5 and 2.0. The three brackets
            ' read indices up to 3.
            ak(0) = 0.1108
            ' At Lx/Ly = 1.0, ak(0) = 0.1108 equals ad(7) of the first block at Ly/Lx = 1.0, and
            ' ad(0) = 0.0195 equals that block's ak(7). So when Lx = Ly, the two schemes produce
            ' the same coefficients, but in the Text3(4) and Text3(5) fields the other way round.
            ak(1) = 0.1201
            ak(2) = 0.1264
            ak(3) = 0.1316
            ad(0) = 0.0195
            ad(1) = 0.0179
            ad(2) = 0.0142
            ad(3) = 0.0088
            ' The table points 1.0, 1.2, 1.5 and 2.0 are unevenly spaced, so x1 cannot be taken
            ' from i1 by a fixed offset. It is counted separately, one step per pass.
            x1 = -1
            ' Upper bounds are exclusive, so a ratio of exactly 2.0 would match no bracket.
            ' Raising qly1 by 0.001 moves the tested ratio just below 2.0, into [1.5, 2.0). The
            ' interpolation still uses qly, so t = 1 and the result is the last table entry.
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            ' Left alone, Step 2 would visit 10, 12 and 14. The k4 assignments and the rewrite of
            ' 14 to 15 turn those passes into brackets of width 0.2, 0.3 and 0.5.
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                ' The second pass covers [1.2, 1.5). Its width of 0.3 is the gap between table
                ' points 1.2 and 1.5.
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    ' Setting i1 to 15 inside the loop moves the third bracket to start at 1.5,
                    ' and Step 2 then takes i1 to 17, which ends the loop. The three passes test
                    ' [1.0, 1.2), [1.2, 1.5) and [1.5, 2.0), matching the table points 1.0, 1.2,
                    ' 1.5 and 2.0.
                    i1 = 15
                    ' A width of 0.5 matches the gap between the last two table points, 1.5 and
                    ' 2.0. Because the interpolation divides by this same k4, t stays between 0
                    ' and 1 for a ratio inside the bracket.
                    k4 = 0.5
                End If
                ' On the three passes x1 becomes 0, 1 and 2, so the highest entry read by x1 + 1
                ' is index 3, the last one filled above.
                x1 = (x1 + 1)
                ' The upper bound (i1 + k4 * 10) / 10 is i1/10 plus the bracket width k4, giving
                ' 1.2, 1.5 and 2.0 on the three passes. The bracket test reads qly1, while the
                ' interpolation below reads qly.
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    ' The interpolation divides by the bracket width k4 rather than a fixed step.
                    ' For example, Lx/Ly = 1.35 gives i1 = 12, x1 = 1, k4 = 0.3 and t = 0.5, so
                    ' k22 = 0.1201 + 0.5 × (0.1264 − 0.1201) = 0.12325.
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    ' ad falls as Lx/Ly grows. For the Lx/Ly = 1.35 example, k21 = 0.0179 + 0.5 ×
                    ' (0.0142 − 0.0179) = 0.01605.
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k25 = qr * qlx * qly
                    ' In these Lx/Ly blocks the span moments scale with qly², whereas the Ly/Lx
                    ' blocks use qlx².
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qly ^ 2) * 100000, "0")
                    ' With qly = 4 and qr = 0.5 (so qlx = 5.4 for Lx/Ly = 1.35), k22 = 0.12325
                    ' adds 0.12325 × 0.5 × 16 × 100000 = 98600 to Text3(5).
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    ' Here the edge load divides by 2·Lx + Ly. For example, qr = 0.5, qlx = 6 and
                    ' qly = 4 give 12 / 16 × 1000 = 750.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Для разрезных
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked) Then
            ' This scheme has a single button combination, but it keeps the Ly/Lx range of the
            ' first block: a lower limit of 0.3 is checked, and brackets run from 0.3 to 1.0.
            If qly / qlx < 0.3 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' The first four ak entries are zero, so for Ly/Lx below 0.6, k22 interpolates between
            ' zeros and adds nothing to Text3(5).
            ak(0) = 0
            ak(1) = 0
            ak(2) = 0
            ak(3) = 0
            ' ak first becomes non-zero at index 4, which is Ly/Lx = 0.7. Between 0.6 and 0.7, k22
            ' rises linearly from 0 to 0.0053.
            ak(4) = 0.0053
            ak(5) = 0.009
            ak(6) = 0.012
            ak(7) = 0.0144
            ' ad climbs from 0.0056 to 0.0955 over the range. For fixed qr and qlx, the Text3(4)
            ' term therefore grows about seventeenfold from Ly/Lx = 0.3 to 1.0.
            ad(0) = 0.0056
            ad(1) = 0.0153
            ad(2) = 0.0288
            ad(3) = 0.0436
            ad(4) = 0.0594
            ad(5) = 0.0736
            ad(6) = 0.0858
            ad(7) = 0.0955
            ' bk falls from 0.4308 to 0.1182 as Ly/Lx rises, but its term is multiplied by qly².
            ' With qlx = 6, the ratio 0.3 (qly = 1.8) gives 0.4308 × 3.24 ≈ 1.396, while 1.0 (qly
            ' = 6) gives 0.1182 × 36 ≈ 4.255, so the product still grows.
            bk(0) = 0.4308
            bk(1) = 0.3687
            bk(2) = 0.3091
            bk(3) = 0.2513
            bk(4) = 0.2066
            bk(5) = 0.1702
            bk(6) = 0.1416
            bk(7) = 0.1182
            ' The reset to -1 is needed in every block. Without it, x1 would carry on from the
            ' count left by an earlier loop and index past the entries this block has just filled.
            x1 = -1
            ' This is an exact floating-point comparison. A ratio that differs from 1 in its last
            ' bit is not adjusted, and falls in the last bracket or in none, depending on which
            ' side of 1.0 it lies.
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            For i1 = 3 To 9
                x1 = (x1 + 1)
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' k23 is interpolated on Ly/Lx like the others, but the term it feeds scales
                    ' with qly², not qlx².
                    k23 = (qly / qlx - i1 / 10) / 0.1 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    ' Format with "0" writes plain digits with no group separators. That keeps the
                    ' field in a form Val can read back in full on the next addition. Val stops at
                    ' a comma, so a separated number would be read short.
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    ' For Ly/Lx = 0.5 (qlx = 6, qly = 3, qr = 0.5), t is 0 and bk(2) = 0.3091,
                    ' which adds 0.3091 × 0.5 × 9 × 100000 = 139095 to Text3(3).
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This scheme uses the same tables as the block above. The only difference is that the k23
        ' moment goes to Text3(2) instead of Text3(3).
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button3.Checked) Then
            If qly / qlx < 0.3 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0
            ak(1) = 0
            ak(2) = 0
            ak(3) = 0
            ak(4) = 0.0053
            ak(5) = 0.009
            ak(6) = 0.012
            ak(7) = 0.0144
            ad(0) = 0.0056
            ad(1) = 0.0153
            ad(2) = 0.0288
            ad(3) = 0.0436
            ad(4) = 0.0594
            ad(5) = 0.0736
            ad(6) = 0.0858
            ad(7) = 0.0955
            bk(0) = 0.4308
            bk(1) = 0.3687
            bk(2) = 0.3091
            bk(3) = 0.2513
            bk(4) = 0.2066
            bk(5) = 0.1702
            bk(6) = 0.1416
            bk(7) = 0.1182
            x1 = -1
            ' Reassigning qly1 here gives the same result if an earlier block already did it,
            ' because qly has not changed in between.
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            For i1 = 3 To 9
                x1 = (x1 + 1)
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qly / qlx - i1 / 10) / 0.1 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    ' The field is rounded on every write, so small terms can vanish. Two
                    ' additions of 0.4 each leave the field at "0", not "1", because 0.4 is
                    ' formatted to 0 before the second term is added.
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    ' This block writes its bk term to Text3(2). It does not touch Text3(3).
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This scheme and the next one share their tables and formulas. They differ only in
        ' writing the k23 moment to Text3(0) or to Text3(1).
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button1.Checked) Then
            ' A ratio below 1.0 passes this check but matches none of the three brackets, which
            ' start at 1.0. So no message appears and nothing is added.
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' At ratio 1.0 these tables continue the Ly/Lx ones above with their roles swapped.
            ' ak(0) = 0.0955 equals the earlier ad(7), ad(0) = 0.0144 equals the earlier ak(7),
            ' and bd(0) = 0.1182 equals the earlier bk(7).
            ak(0) = 0.0955
            ak(1) = 0.1098
            ak(2) = 0.1229
            ak(3) = 0.1308
            ad(0) = 0.0144
            ad(1) = 0.0171
            ad(2) = 0.0164
            ad(3) = 0.0119
            bd(0) = 0.1182
            bd(1) = 0.0845
            bd(2) = 0.0548
            bd(3) = 0.0312
            x1 = -1
            ' A ratio of exactly 2.0 is tested against qly + 0.001, which puts it in the [1.5,
            ' 2.0) bracket. With qly in the interpolation, t = 1 and the fourth entries are
            ' returned, for example bd(3) = 0.0312.
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    ' The same in-loop rewrite as in the first Lx/Ly block makes the third bracket
                    ' [1.5, 2.0), and the loop stops after three passes.
                    i1 = 15
                    k4 = 0.5
                End If
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' For Lx/Ly = 1.75, x1 = 2 and t = (1.75 − 1.5) / 0.5 = 0.5. That gives k23 =
                    ' 0.0548 + 0.5 × (0.0312 − 0.0548) = 0.043 and k22 = 0.1229 + 0.5 × 0.0079 =
                    ' 0.12685.
                    k23 = (qlx / qly - i1 / 10) / k4 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    ' The k23 term scales with qlx², while the span moments in this block use
                    ' qly².
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k23 * qr * (qlx ^ 2) * 100000, "0")
                    ' With qlx = 7, qly = 4 and qr = 0.5, k25 = 14, and the edge term is 14 / 18 ×
                    ' 1000 ≈ 778.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' Like every scheme test in this routine, this condition uses And rather than AndAlso. All
        ' four Checked properties are therefore read, even when the first is False, and the
        ' Boolean result is the same either way.
        If (__Tb1_0_Button3.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0955
            ak(1) = 0.1098
            ak(2) = 0.1229
            ak(3) = 0.1308
            ad(0) = 0.0144
            ad(1) = 0.0171
            ad(2) = 0.0164
            ad(3) = 0.0119
            bd(0) = 0.1182
            bd(1) = 0.0845
            bd(2) = 0.0548
            bd(3) = 0.0312
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    i1 = 15
                    k4 = 0.5
                End If
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 10) / k4 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    ' In the Lx/Ly = 1.75 example with qlx = 7 and qr = 0.5, k23 = 0.043 adds
                    ' 0.043 × 0.5 × 49 × 100000 = 105350 to Text3(1).
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k23 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Для разрезных
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked) Or (__Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button3.Checked) Then
            ' For both schemes handled here, the same k23 term is added to Text3(1) and to
            ' Text3(0).
            If qly / qlx < 0.3 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' ak peaks at 0.0104 for Ly/Lx = 0.6 and ends at 0.0073, while ad climbs only from
            ' 0.023 to 0.0445. So this scheme's span terms change far less across the range than
            ' those of the first Ly/Lx block.
            ak(0) = 0.0077
            ak(1) = 0.009
            ak(2) = 0.0098
            ak(3) = 0.0104
            ak(4) = 0.0103
            ak(5) = 0.0096
            ak(6) = 0.0086
            ak(7) = 0.0073
            ad(0) = 0.023
            ad(1) = 0.0307
            ad(2) = 0.0361
            ad(3) = 0.0403
            ad(4) = 0.0426
            ad(5) = 0.0438
            ad(6) = 0.0442
            ad(7) = 0.0445
            ' bd rises quickly up to Ly/Lx = 0.6, then stays between 0.0848 and 0.0854. Above 0.6
            ' the bd-based term therefore depends almost wholly on qly² and qr.
            bd(0) = 0.0693
            bd(1) = 0.0782
            bd(2) = 0.0846
            bd(3) = 0.0852
            bd(4) = 0.0854
            bd(5) = 0.0853
            bd(6) = 0.085
            bd(7) = 0.0848
            x1 = -1
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            For i1 = 3 To 9
                x1 = (x1 + 1)
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' For Ly/Lx = 0.35, x1 = 0 and t = 0.5, so k23 = 0.0693 + 0.5 × (0.0782 −
                    ' 0.0693) = 0.07375.
                    k23 = (qly / qlx - i1 / 10) / 0.1 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    ' Text3(0) gets exactly the same increment as Text3(1), with the same
                    ' rounding. If the two fields start equal, they are still equal after this
                    ' block.
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This block uses four-point Lx/Ly tables, and its k23 term is added to both Text3(2) and
        ' Text3(3).
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button2.Checked) Or (__Tb1_0_Button3.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' At Lx/Ly = 1.0 these tables match the last entries of the Ly/Lx block above. ak(0) =
            ' 0.0445 equals its ad(7), ad(0) = 0.0073 its ak(7), and bk(0) = 0.0848 its bd(7).
            ak(0) = 0.0445
            ak(1) = 0.0447
            ak(2) = 0.0449
            ak(3) = 0.045
            ad(0) = 0.0073
            ad(1) = 0.0055
            ad(2) = 0.0033
            ad(3) = 0.0011
            bk(0) = 0.0848
            bk(1) = 0.0846
            bk(2) = 0.0845
            bk(3) = 0.0845
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    i1 = 15
                    k4 = 0.5
                End If
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' k23 moves only between 0.0848 and 0.0845 over the whole range. For fixed qr
                    ' and qlx, the two support terms it feeds hardly change with Lx/Ly.
                    k23 = (qlx / qly - i1 / 10) / k4 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    ' Text3(2) and the next field, Text3(3), get the same increment, scaled here
                    ' by qlx².
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Для разрезных
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button3.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked) Then
            If qly / qlx < 0.3 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' ak(0) and ak(1) are both zero, so for Ly/Lx below 0.4, k22 is zero.
            ak(0) = 0
            ak(1) = 0
            ak(2) = 0.0015
            ak(3) = 0.0044
            ak(4) = 0.0062
            ak(5) = 0.0076
            ak(6) = 0.0087
            ak(7) = 0.0084
            ' ad and bd both rise with Ly/Lx, while bk falls from 0.3833 to 0.0559, roughly a
            ' sevenfold drop. Across the range the weight therefore shifts from the Text3(3) term
            ' to the Text3(1) and Text3(0) terms.
            ad(0) = 0.0078
            ad(1) = 0.0173
            ad(2) = 0.0268
            ad(3) = 0.0333
            ad(4) = 0.0384
            ad(5) = 0.0418
            ad(6) = 0.0426
            ad(7) = 0.0435
            bk(0) = 0.3833
            bk(1) = 0.2783
            bk(2) = 0.2004
            bk(3) = 0.1476
            bk(4) = 0.1106
            bk(5) = 0.0865
            bk(6) = 0.0691
            bk(7) = 0.0559
            ' bd(7) = 0.0851 and bk(7) = 0.0559 reappear as bk(0) and bd(0) in the four-point
            ' Lx/Ly tables further down, with bk and bd exchanged. ad(7) and ak(7) likewise become
            ' those tables' ak(0) and ad(0), so the Ly/Lx and Lx/Ly branches meet at ratio 1.0.
            bd(0) = 0.0333
            bd(1) = 0.0545
            bd(2) = 0.0709
            bd(3) = 0.0798
            bd(4) = 0.0837
            bd(5) = 0.0848
            bd(6) = 0.085
            bd(7) = 0.0851
            x1 = -1
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            For i1 = 3 To 9
                x1 = (x1 + 1)
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qly / qlx - i1 / 10) / 0.1 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    ' Four tables are interpolated in this block. The k24 term from bd is added to
                    ' both Text3(1) and Text3(0).
                    k24 = (qly / qlx - i1 / 10) / 0.1 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    ' For Ly/Lx = 0.5 (qlx = 6, qly = 3, qr = 0.5), bk(2) = 0.2004 adds 0.2004 ×
                    ' 0.5 × 9 × 100000 = 90180 to Text3(3).
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    ' In the same case, bd(2) = 0.0709 adds 0.0709 × 0.5 × 9 × 100000 = 31905 here
                    ' and the same amount again to Text3(0) on the next line.
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k24 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k24 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Для разрезных
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button3.Checked) Then
            ' This scheme uses the same four tables as the block above. Its k23 moment goes to
            ' Text3(2) instead of Text3(3).
            If qly / qlx < 0.3 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Ly/Lx >= 0.3 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0
            ak(1) = 0
            ak(2) = 0.0015
            ak(3) = 0.0044
            ak(4) = 0.0062
            ak(5) = 0.0076
            ak(6) = 0.0087
            ak(7) = 0.0084
            ad(0) = 0.0078
            ad(1) = 0.0173
            ad(2) = 0.0268
            ad(3) = 0.0333
            ad(4) = 0.0384
            ad(5) = 0.0418
            ad(6) = 0.0426
            ad(7) = 0.0435
            bk(0) = 0.3833
            bk(1) = 0.2783
            bk(2) = 0.2004
            bk(3) = 0.1476
            bk(4) = 0.1106
            bk(5) = 0.0865
            bk(6) = 0.0691
            bk(7) = 0.0559
            bd(0) = 0.0333
            bd(1) = 0.0545
            bd(2) = 0.0709
            bd(3) = 0.0798
            bd(4) = 0.0837
            bd(5) = 0.0848
            bd(6) = 0.085
            bd(7) = 0.0851
            x1 = -1
            If (qly / qlx = 1) Then qly1 = qly - 0.001

            For i1 = 3 To 9
                x1 = (x1 + 1)
                If (qly1 / qlx >= i1 / 10) And (qly1 / qlx < (i1 + 1) / 10) Then
                    ' ak falls from 0.0087 to 0.0084 in the last bracket. So Ly/Lx = 0.95 gives
                    ' k22 = 0.00855, slightly below its value at 0.9.
                    k22 = (qly / qlx - i1 / 10) / 0.1 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qly / qlx - i1 / 10) / 0.1 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qly / qlx - i1 / 10) / 0.1 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k24 = (qly / qlx - i1 / 10) / 0.1 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k24 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k24 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This block and the next one use identical four-point tables. Their k24 term goes to
        ' Text3(0) here and to Text3(1) in the next block.
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button3.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' Here ak, ad and bk change little or fall gently, while bd drops from 0.0559 to
            ' 0.0139, about a fourfold change from Lx/Ly 1.0 to 2.0.
            ak(0) = 0.0435
            ak(1) = 0.0443
            ak(2) = 0.0449
            ak(3) = 0.045
            ad(0) = 0.0084
            ad(1) = 0.0077
            ad(2) = 0.0052
            ad(3) = 0.0025
            bk(0) = 0.0851
            bk(1) = 0.0848
            bk(2) = 0.0846
            bk(3) = 0.0845
            bd(0) = 0.0559
            bd(1) = 0.0387
            bd(2) = 0.0248
            bd(3) = 0.0139
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    i1 = 15
                    k4 = 0.5
                End If
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 10) / k4 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    ' For Lx/Ly = 1.1 (i1 = 10, x1 = 0, k4 = 0.2, t = 0.5), k24 = 0.0559 + 0.5 ×
                    ' (0.0387 − 0.0559) = 0.0473.
                    k24 = (qlx / qly - i1 / 10) / k4 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    ' Here the squared span is set line by line. Text3(4) and the k24 term scale
                    ' with qlx², while Text3(5), Text3(2) and Text3(3) scale with qly².
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k24 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' No four-button combination is tested by more than one block in this routine. Each
        ' block's terms therefore belong to its own combination of checked buttons.
        If (__Tb1_0_Button3.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0435
            ak(1) = 0.0443
            ak(2) = 0.0449
            ak(3) = 0.045
            ad(0) = 0.0084
            ad(1) = 0.0077
            ad(2) = 0.0052
            ad(3) = 0.0025
            bk(0) = 0.0851
            bk(1) = 0.0848
            bk(2) = 0.0846
            bk(3) = 0.0845
            bd(0) = 0.0559
            bd(1) = 0.0387
            bd(2) = 0.0248
            bd(3) = 0.0139
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001
            For i1 = 10 To 15 Step 2
                If i1 = 10 Then k4 = 0.2
                If i1 = 12 Then k4 = 0.3
                If i1 = 14 Then
                    i1 = 15
                    k4 = 0.5
                End If
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 10) And (qlx / qly1 < (i1 + k4 * 10) / 10) Then
                    k22 = (qlx / qly - i1 / 10) / k4 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 10) / k4 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 10) / k4 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k24 = (qlx / qly - i1 / 10) / k4 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * qr * (qly ^ 2) * 100000, "0")
                    ' For Lx/Ly = 1.1 with qlx = 4.4 and qr = 0.5, k24 = 0.0473 adds 0.0473 × 0.5
                    ' × 19.36 × 100000 = 45786.4 to Text3(1), and the field shows it as 45786.
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k24 * qr * (qlx ^ 2) * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Для квадратных
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            ' For this scheme the tables run from Lx/Ly = 1.0 to 2.0 in steps of 0.05. A ratio
            ' below 1.0 matches no bracket.
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' There are 21 table points, for Lx/Ly = 1.00, 1.05 … 2.00. The twenty brackets read
            ' indices up to 20.
            ak(0) = 0.0365
            ' ak rises to a peak of 0.0488 at Lx/Ly = 1.70 and then eases back to 0.0473 at 2.0.
            ak(1) = 0.0384
            ak(2) = 0.0399
            ak(3) = 0.0414
            ak(4) = 0.0428
            ak(5) = 0.044
            ak(6) = 0.0452
            ak(7) = 0.0461
            ak(8) = 0.0469
            ak(9) = 0.0475
            ak(10) = 0.048
            ak(11) = 0.0484
            ak(12) = 0.0485
            ak(13) = 0.0486
            ak(14) = 0.0488
            ak(15) = 0.0486
            ak(16) = 0.0485
            ak(17) = 0.0484
            ak(18) = 0.048
            ak(19) = 0.0476
            ak(20) = 0.0473
            ' ad(0) equals ak(0) = 0.0365, so when Lx = Ly the two span terms are equal. After
            ' that ad falls steadily to 0.0118.
            ad(0) = 0.0365
            ad(1) = 0.0341
            ad(2) = 0.033
            ad(3) = 0.0314
            ad(4) = 0.0298
            ad(5) = 0.0282
            ad(6) = 0.0268
            ad(7) = 0.0253
            ad(8) = 0.024
            ad(9) = 0.0225
            ad(10) = 0.0214
            ad(11) = 0.0201
            ad(12) = 0.0189
            ad(13) = 0.0179
            ad(14) = 0.0169
            ad(15) = 0.0158
            ad(16) = 0.0148
            ad(17) = 0.014
            ad(18) = 0.0133
            ad(19) = 0.0125
            ad(20) = 0.0118
            x1 = -1
            ' Same nudge as in the coarser tables: a ratio of exactly 2.0 is tested as lying in
            ' [1.95, 2.00) and interpolates to entry 20.
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            ' i1 holds hundredths, 100, 105 … 195, giving twenty brackets of width 0.05.
            For i1 = 100 To 195 Step 5
                ' x1 equals (i1 − 100) / 5 and runs from 0 to 19, so the highest entry read by x1
                ' + 1 is 20.
                x1 = (x1 + 1)
                ' Both bounds are divided by 100 in floating point, so i1 = 105 gives [1.05,
                ' 1.10). A ratio entered as 1.05 may not be exact in binary and can land just
                ' below it, in [1.00, 1.05). There t is close to 1, so the interpolated value is
                ' still close to entry 1.
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    ' For example, Lx/Ly = 1.5 gives i1 = 150, x1 = 10 and t = 0, so k22 = ak(10)
                    ' = 0.048.
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    ' At Lx/Ly = 1.5, t is 0 and k21 = ad(10) = 0.0214.
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k25 = qr * qlx * qly
                    ' In the 0.05-step blocks the moments scale with the total load k25 rather
                    ' than with a span squared.
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    ' For example, qr = 0.5, qlx = 6, qly = 4 and k22 = 0.048 add 0.048 × 12 ×
                    ' 100000 = 57600 to Text3(5).
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' Here the edge load divides by the full perimeter, 2·Lx + 2·Ly. For example,
                    ' qr = 0.5, qlx = 6 and qly = 4 give 12 / 20 × 1000 = 600.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx * 2 + qly * 2) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' ak stays almost flat, going from 0.0334 up to 0.0359 and back to 0.0303. ad falls to
            ' about a fifth, from 0.0273 to 0.0056.
            ak(0) = 0.0334
            ak(1) = 0.0343
            ak(2) = 0.0349
            ak(3) = 0.0353
            ak(4) = 0.0357
            ak(5) = 0.0359
            ak(6) = 0.0359
            ak(7) = 0.0358
            ak(8) = 0.0357
            ak(9) = 0.0353
            ak(10) = 0.035
            ak(11) = 0.0346
            ak(12) = 0.0341
            ak(13) = 0.0338
            ak(14) = 0.0333
            ak(15) = 0.0329
            ak(16) = 0.0326
            ak(17) = 0.0321
            ak(18) = 0.0316
            ak(19) = 0.031
            ak(20) = 0.0303
            ad(0) = 0.0273
            ad(1) = 0.0252
            ad(2) = 0.0231
            ad(3) = 0.0213
            ad(4) = 0.0196
            ad(5) = 0.0179
            ad(6) = 0.0165
            ad(7) = 0.0152
            ad(8) = 0.014
            ad(9) = 0.0128
            ad(10) = 0.0119
            ad(11) = 0.0109
            ad(12) = 0.0101
            ad(13) = 0.0093
            ad(14) = 0.0086
            ad(15) = 0.008
            ad(16) = 0.0075
            ad(17) = 0.0069
            ad(18) = 0.0064
            ad(19) = 0.006
            ad(20) = 0.0056

            bk(0) = 0.0892
            bk(1) = 0.0895
            bk(2) = 0.0892
            bk(3) = 0.0885
            bk(4) = 0.0872
            bk(5) = 0.0869
            bk(6) = 0.0843
            bk(7) = 0.0827
            bk(8) = 0.0808
            bk(9) = 0.079
            bk(10) = 0.0772
            bk(11) = 0.0754
            bk(12) = 0.0735
            bk(13) = 0.0718
            bk(14) = 0.0701
            bk(15) = 0.0685
            bk(16) = 0.0668
            bk(17) = 0.0653
            bk(18) = 0.0638
            bk(19) = 0.0624
            bk(20) = 0.061
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    ' At Lx/Ly = 1.5 with qr = 0.5, qlx = 6 and qly = 4, k25 = 12 and k21 = ad(10)
                    ' = 0.0119. That adds 0.0119 × 12 × 100000 = 14280 to Text3(4).
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' In the same case k23 = bk(10) = 0.0772, so Text3(2) grows by 0.0772 × 12 ×
                    ' 100000 = 92640.
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * k25 * 100000, "0")
                    ' For example, qr = 0.5, qlx = 6 and qly = 4 give 12 / (6 + 10 + 8) × 5/3 ×
                    ' 1000 ≈ 833.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + 5 * qlx / 3 + 2 * qly) * 5 / 3 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0334
            ak(1) = 0.0343
            ak(2) = 0.0349
            ak(3) = 0.0353
            ak(4) = 0.0357
            ak(5) = 0.0359
            ak(6) = 0.0359
            ak(7) = 0.0358
            ak(8) = 0.0357
            ak(9) = 0.0353
            ak(10) = 0.035
            ak(11) = 0.0346
            ak(12) = 0.0341
            ak(13) = 0.0338
            ak(14) = 0.0333
            ak(15) = 0.0329
            ak(16) = 0.0326
            ak(17) = 0.0321
            ak(18) = 0.0316
            ak(19) = 0.031
            ak(20) = 0.0303
            ad(0) = 0.0273
            ad(1) = 0.0252
            ad(2) = 0.0231
            ad(3) = 0.0213
            ad(4) = 0.0196
            ad(5) = 0.0179
            ad(6) = 0.0165
            ad(7) = 0.0152
            ad(8) = 0.014
            ad(9) = 0.0128
            ad(10) = 0.0119
            ad(11) = 0.0109
            ad(12) = 0.0101
            ad(13) = 0.0093
            ad(14) = 0.0086
            ad(15) = 0.008
            ad(16) = 0.0075
            ad(17) = 0.0069
            ad(18) = 0.0064
            ad(19) = 0.006
            ad(20) = 0.0056

            bk(0) = 0.0892
            bk(1) = 0.0895
            bk(2) = 0.0892
            bk(3) = 0.0885
            bk(4) = 0.0872
            bk(5) = 0.0869
            bk(6) = 0.0843
            bk(7) = 0.0827
            bk(8) = 0.0808
            bk(9) = 0.079
            bk(10) = 0.0772
            bk(11) = 0.0754
            bk(12) = 0.0735
            bk(13) = 0.0718
            bk(14) = 0.0701
            bk(15) = 0.0685
            bk(16) = 0.0668
            bk(17) = 0.0653
            bk(18) = 0.0638
            bk(19) = 0.0624
            bk(20) = 0.061
            x1 = -1
            ' qly1 is not declared in this routine, so the raised value is still there after the
            ' routine returns.
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' In the Lx/Ly = 1.5 example, Text3(3) gets the same 92640 that the previous
                    ' block adds to Text3(2).
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * k25 * 100000, "0")
                    ' The edge load formula is the same as in the block above. Only the field for
                    ' the k23 moment changes, to Text3(3).
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qlx + 5 * qlx / 3 + 2 * qly) * 5 / 3 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' At ratio 1.0 these tables reverse the previous two blocks: ak(0) = 0.0273 equals
            ' their ad(0), and ad(0) = 0.0334 equals their ak(0).
            ak(0) = 0.0273
            ak(1) = 0.0293
            ak(2) = 0.0313
            ak(3) = 0.0332
            ak(4) = 0.0348
            ak(5) = 0.0363
            ak(6) = 0.0378
            ak(7) = 0.0391
            ak(8) = 0.0401
            ak(9) = 0.0411
            ak(10) = 0.042
            ak(11) = 0.0427
            ak(12) = 0.0433
            ak(13) = 0.0437
            ak(14) = 0.0441
            ak(15) = 0.0443
            ak(16) = 0.0444
            ak(17) = 0.0445
            ak(18) = 0.0445
            ak(19) = 0.0444
            ak(20) = 0.0443
            ad(0) = 0.0334
            ad(1) = 0.0325
            ad(2) = 0.0313
            ad(3) = 0.0302
            ad(4) = 0.0292
            ad(5) = 0.028
            ad(6) = 0.0269
            ad(7) = 0.0258
            ad(8) = 0.0248
            ad(9) = 0.0237
            ad(10) = 0.0228
            ad(11) = 0.0219
            ad(12) = 0.0208
            ad(13) = 0.0198
            ad(14) = 0.019
            ad(15) = 0.0181
            ad(16) = 0.0172
            ad(17) = 0.0165
            ad(18) = 0.0157
            ad(19) = 0.0149
            ad(20) = 0.0142
            ' bd falls from 0.0893 to 0.0338 between Lx/Ly 1.0 and 2.0. For a fixed k25, the term
            ' it feeds drops to under two fifths.
            bd(0) = 0.0893
            bd(1) = 0.0883
            bd(2) = 0.0867
            bd(3) = 0.0844
            bd(4) = 0.082
            bd(5) = 0.0791
            bd(6) = 0.076
            bd(7) = 0.0726
            bd(8) = 0.0688
            bd(9) = 0.0654
            bd(10) = 0.062
            bd(11) = 0.0585
            bd(12) = 0.0553
            bd(13) = 0.0519
            bd(14) = 0.0489
            bd(15) = 0.046
            bd(16) = 0.0432
            bd(17) = 0.0407
            bd(18) = 0.0382
            bd(19) = 0.0359
            bd(20) = 0.0338
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    ' At Lx/Ly = 1.5, t is 0 and k23 = bd(10) = 0.062.
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' With k25 = 12 (qr = 0.5, qlx = 6, qly = 4), this adds 0.062 × 12 × 100000 =
                    ' 74400 to Text3(0).
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k23 * k25 * 100000, "0")
                    ' Lx and Ly swap places compared with the previous two edge load formulas. For
                    ' example, qr = 0.5, qlx = 6 and qly = 4 give 12 / (4 + 6.67 + 12) × 5/3 ×
                    ' 1000 ≈ 882.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + 5 * qly / 3 + 2 * qlx) * 5 / 3 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This scheme's tables, edge load and other outputs are the same as in the block above.
        ' The bd-based term goes to Text3(1) instead of Text3(0).
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0273
            ak(1) = 0.0293
            ak(2) = 0.0313
            ak(3) = 0.0332
            ak(4) = 0.0348
            ak(5) = 0.0363
            ak(6) = 0.0378
            ak(7) = 0.0391
            ak(8) = 0.0401
            ak(9) = 0.0411
            ak(10) = 0.042
            ak(11) = 0.0427
            ak(12) = 0.0433
            ak(13) = 0.0437
            ak(14) = 0.0441
            ak(15) = 0.0443
            ak(16) = 0.0444
            ak(17) = 0.0445
            ak(18) = 0.0445
            ak(19) = 0.0444
            ak(20) = 0.0443
            ad(0) = 0.0334
            ad(1) = 0.0325
            ad(2) = 0.0313
            ad(3) = 0.0302
            ad(4) = 0.0292
            ad(5) = 0.028
            ad(6) = 0.0269
            ad(7) = 0.0258
            ad(8) = 0.0248
            ad(9) = 0.0237
            ad(10) = 0.0228
            ad(11) = 0.0219
            ad(12) = 0.0208
            ad(13) = 0.0198
            ad(14) = 0.019
            ad(15) = 0.0181
            ad(16) = 0.0172
            ad(17) = 0.0165
            ad(18) = 0.0157
            ad(19) = 0.0149
            ad(20) = 0.0142
            bd(0) = 0.0893
            bd(1) = 0.0883
            bd(2) = 0.0867
            bd(3) = 0.0844
            bd(4) = 0.082
            bd(5) = 0.0791
            bd(6) = 0.076
            bd(7) = 0.0726
            bd(8) = 0.0688
            bd(9) = 0.0654
            bd(10) = 0.062
            bd(11) = 0.0585
            bd(12) = 0.0553
            bd(13) = 0.0519
            bd(14) = 0.0489
            bd(15) = 0.046
            bd(16) = 0.0432
            bd(17) = 0.0407
            bd(18) = 0.0382
            bd(19) = 0.0359
            bd(20) = 0.0338
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k23 * k25 * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + 5 * qly / 3 + 2 * qlx) * 5 / 3 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' ak(0) and ak(1) are both 0.0267, so k22 is constant across the bracket [1.00, 1.05).
            ak(0) = 0.0267
            ak(1) = 0.0267
            ak(2) = 0.0266
            ak(3) = 0.0264
            ak(4) = 0.0261
            ak(5) = 0.0257
            ak(6) = 0.0254
            ak(7) = 0.025
            ak(8) = 0.0245
            ak(9) = 0.024
            ak(10) = 0.0235
            ak(11) = 0.023
            ak(12) = 0.0226
            ak(13) = 0.0221
            ak(14) = 0.0217
            ak(15) = 0.0212
            ak(16) = 0.0208
            ak(17) = 0.0204
            ak(18) = 0.0199
            ak(19) = 0.0196
            ak(20) = 0.0193

            ' ad falls sixfold, from 0.018 to 0.003, the steepest drop of the three tables filled
            ' in this block.
            ad(0) = 0.018
            ad(1) = 0.0161
            ad(2) = 0.0146
            ad(3) = 0.0131
            ad(4) = 0.0118
            ad(5) = 0.0106
            ad(6) = 0.0097
            ad(7) = 0.0088
            ad(8) = 0.008
            ad(9) = 0.0072
            ad(10) = 0.0066
            ad(11) = 0.006
            ad(12) = 0.0056
            ad(13) = 0.0051
            ad(14) = 0.0047
            ad(15) = 0.0043
            ad(16) = 0.004
            ad(17) = 0.0037
            ad(18) = 0.0034
            ad(19) = 0.0032
            ad(20) = 0.003


            bk(0) = 0.0694
            bk(1) = 0.068
            bk(2) = 0.0667
            bk(3) = 0.065
            bk(4) = 0.0633
            bk(5) = 0.0616
            bk(6) = 0.0599
            bk(7) = 0.0582
            bk(8) = 0.0565
            bk(9) = 0.055
            bk(10) = 0.0534
            bk(11) = 0.0519
            bk(12) = 0.0506
            bk(13) = 0.0493
            bk(14) = 0.0476
            bk(15) = 0.0466
            bk(16) = 0.0454
            bk(17) = 0.0443
            bk(18) = 0.0432
            bk(19) = 0.0422
            bk(20) = 0.0412
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * k25 * 100000, "0")
                    ' At Lx/Ly = 1.5 with k25 = 12, bk(10) = 0.0534 adds 0.0534 × 12 × 100000 =
                    ' 64080 to Text3(2) and the same again here.
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * k25 * 100000, "0")
                    ' For example, qr = 0.5, qlx = 6 and qly = 4 give 12 / (12 + 4.8) × 1000 ≈
                    ' 714.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (2 * qlx + 6 * qly / 5) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' At ratio 1.0 these tables mirror the previous block. ak(0) = 0.018 equals its ad(0),
            ' ad(0) = 0.0267 its ak(0), and bd(0) = 0.0694 its bk(0).
            ak(0) = 0.018
            ak(1) = 0.0199
            ak(2) = 0.0218
            ak(3) = 0.0236
            ak(4) = 0.0254
            ak(5) = 0.0271
            ak(6) = 0.0287
            ak(7) = 0.0302
            ak(8) = 0.0316
            ak(9) = 0.0329
            ak(10) = 0.0341
            ak(11) = 0.0352
            ak(12) = 0.0362
            ak(13) = 0.0369
            ak(14) = 0.0376
            ak(15) = 0.0383
            ak(16) = 0.0388
            ak(17) = 0.0393
            ak(18) = 0.0396
            ak(19) = 0.0398
            ak(20) = 0.04

            ad(0) = 0.0267
            ad(1) = 0.0265
            ad(2) = 0.0262
            ad(3) = 0.0258
            ad(4) = 0.0254
            ad(5) = 0.0248
            ad(6) = 0.0242
            ad(7) = 0.0235
            ad(8) = 0.0229
            ad(9) = 0.0222
            ad(10) = 0.0214
            ad(11) = 0.0207
            ad(12) = 0.02
            ad(13) = 0.0193
            ad(14) = 0.0186
            ad(15) = 0.0179
            ad(16) = 0.0172
            ad(17) = 0.0165
            ad(18) = 0.0158
            ad(19) = 0.0152
            ad(20) = 0.0146

            ' bd rises to a peak of 0.071 at Lx/Ly = 1.15 and then falls to 0.0397 at 2.0.
            bd(0) = 0.0694
            bd(1) = 0.0705
            bd(2) = 0.0708
            bd(3) = 0.071
            bd(4) = 0.0707
            bd(5) = 0.07
            bd(6) = 0.0689
            bd(7) = 0.0676
            bd(8) = 0.066
            bd(9) = 0.0641
            bd(10) = 0.0621
            bd(11) = 0.0599
            bd(12) = 0.0577
            bd(13) = 0.0555
            bd(14) = 0.0531
            bd(15) = 0.0507
            bd(16) = 0.0484
            bd(17) = 0.0461
            bd(18) = 0.0439
            bd(19) = 0.0418
            bd(20) = 0.0397
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' At Lx/Ly = 1.5 with k25 = 12, bd(10) = 0.0621 adds 0.0621 × 12 × 100000 =
                    ' 74520 here and the same amount to Text3(1) on the next line.
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k23 * k25 * 100000, "0")
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k23 * k25 * 100000, "0")
                    ' For example, qr = 0.5, qlx = 6 and qly = 4 give 12 / (8 + 7.2) × 1000 ≈ 789.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (2 * qly + 6 * qlx / 5) * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button1.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ' The same four tables serve this scheme and the next three. The four schemes differ
            ' only in which support field gets k23, Text3(2) or Text3(3), and which gets k24,
            ' Text3(0) or Text3(1).
            ak(0) = 0.0269
            ak(1) = 0.0282
            ak(2) = 0.0292
            ak(3) = 0.0301
            ak(4) = 0.0309
            ak(5) = 0.0314
            ak(6) = 0.0319
            ak(7) = 0.032
            ak(8) = 0.0323
            ak(9) = 0.0324
            ak(10) = 0.0324
            ak(11) = 0.0323
            ak(12) = 0.0321
            ak(13) = 0.0319
            ak(14) = 0.0316
            ak(15) = 0.0313
            ak(16) = 0.0308
            ak(17) = 0.0306
            ak(18) = 0.0302
            ak(19) = 0.0299
            ak(20) = 0.0294

            ' ak(0) and ad(0) are both 0.0269, so when Lx = Ly the Text3(4) and Text3(5) terms are
            ' equal.
            ad(0) = 0.0269
            ad(1) = 0.0255
            ad(2) = 0.0242
            ad(3) = 0.0228
            ad(4) = 0.0214
            ad(5) = 0.0202
            ad(6) = 0.0188
            ad(7) = 0.0176
            ad(8) = 0.0165
            ad(9) = 0.0154
            ad(10) = 0.0144
            ad(11) = 0.0134
            ad(12) = 0.0125
            ad(13) = 0.0117
            ad(14) = 0.0109
            ad(15) = 0.0097
            ad(16) = 0.0096
            ad(17) = 0.0089
            ad(18) = 0.0084
            ad(19) = 0.0078
            ad(20) = 0.0074


            ' bk and bd both start at 0.0625 for Lx/Ly = 1.0. bk then rises to 0.0711 at 1.30 and
            ' 1.35 before easing off, while bd falls steadily to 0.0147.
            bk(0) = 0.0625
            bk(1) = 0.0655
            bk(2) = 0.0675
            bk(3) = 0.0691
            bk(4) = 0.0703
            bk(5) = 0.071
            bk(6) = 0.0711
            bk(7) = 0.0711
            bk(8) = 0.0709
            bk(9) = 0.0703
            bk(10) = 0.0695
            bk(11) = 0.0686
            bk(12) = 0.0678
            bk(13) = 0.0668
            bk(14) = 0.0657
            bk(15) = 0.0645
            bk(16) = 0.0635
            bk(17) = 0.0622
            bk(18) = 0.0612
            bk(19) = 0.0599
            bk(20) = 0.0588

            bd(0) = 0.0625
            bd(1) = 0.059
            bd(2) = 0.0558
            bd(3) = 0.0522
            bd(4) = 0.0488
            bd(5) = 0.0454
            bd(6) = 0.0421
            bd(7) = 0.0391
            bd(8) = 0.0361
            bd(9) = 0.0334
            bd(10) = 0.031
            bd(11) = 0.0286
            bd(12) = 0.0265
            bd(13) = 0.0245
            bd(14) = 0.0228
            bd(15) = 0.0211
            bd(16) = 0.0196
            bd(17) = 0.0183
            bd(18) = 0.0169
            bd(19) = 0.016
            bd(20) = 0.0147
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    ' At Lx/Ly = 1.5, t is 0, so k23 = bk(10) = 0.0695 and k24 = bd(10) = 0.031.
                    k24 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' With k25 = 12, the k23 term adds 0.0695 × 12 × 100000 = 83400 to Text3(2).
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * k25 * 100000, "0")
                    ' In the same case, k24 adds 0.031 × 12 × 100000 = 37200 to Text3(1).
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k24 * k25 * 100000, "0")
                    ' For example, qr = 0.5, qlx = 6 and qly = 4 give 12 / 10 / 1.6 × 1000 = 750.
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + qlx) / 1.6 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        'Прямоуг.
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button2.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button1.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0269
            ak(1) = 0.0282
            ak(2) = 0.0292
            ak(3) = 0.0301
            ak(4) = 0.0309
            ak(5) = 0.0314
            ak(6) = 0.0319
            ak(7) = 0.032
            ak(8) = 0.0323
            ak(9) = 0.0324
            ak(10) = 0.0324
            ak(11) = 0.0323
            ak(12) = 0.0321
            ak(13) = 0.0319
            ak(14) = 0.0316
            ak(15) = 0.0313
            ak(16) = 0.0308
            ak(17) = 0.0306
            ak(18) = 0.0302
            ak(19) = 0.0299
            ak(20) = 0.0294

            ad(0) = 0.0269
            ad(1) = 0.0255
            ad(2) = 0.0242
            ad(3) = 0.0228
            ad(4) = 0.0214
            ad(5) = 0.0202
            ad(6) = 0.0188
            ad(7) = 0.0176
            ad(8) = 0.0165
            ad(9) = 0.0154
            ad(10) = 0.0144
            ad(11) = 0.0134
            ad(12) = 0.0125
            ad(13) = 0.0117
            ad(14) = 0.0109
            ad(15) = 0.0097
            ad(16) = 0.0096
            ad(17) = 0.0089
            ad(18) = 0.0084
            ad(19) = 0.0078
            ad(20) = 0.0074


            bk(0) = 0.0625
            bk(1) = 0.0655
            bk(2) = 0.0675
            bk(3) = 0.0691
            bk(4) = 0.0703
            bk(5) = 0.071
            bk(6) = 0.0711
            bk(7) = 0.0711
            bk(8) = 0.0709
            bk(9) = 0.0703
            bk(10) = 0.0695
            bk(11) = 0.0686
            bk(12) = 0.0678
            bk(13) = 0.0668
            bk(14) = 0.0657
            bk(15) = 0.0645
            bk(16) = 0.0635
            bk(17) = 0.0622
            bk(18) = 0.0612
            bk(19) = 0.0599
            bk(20) = 0.0588

            bd(0) = 0.0625
            bd(1) = 0.059
            bd(2) = 0.0558
            bd(3) = 0.0522
            bd(4) = 0.0488
            bd(5) = 0.0454
            bd(6) = 0.0421
            bd(7) = 0.0391
            bd(8) = 0.0361
            bd(9) = 0.0334
            bd(10) = 0.031
            bd(11) = 0.0286
            bd(12) = 0.0265
            bd(13) = 0.0245
            bd(14) = 0.0228
            bd(15) = 0.0211
            bd(16) = 0.0196
            bd(17) = 0.0183
            bd(18) = 0.0169
            bd(19) = 0.016
            bd(20) = 0.0147
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k24 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    Me.Text3(2).Text = VB6.Format(Val(Me.Text3(2).Text) + k23 * k25 * 100000, "0")
                    ' In this combination k23 goes to Text3(2) and k24 to Text3(0). The edge load
                    ' on the next line uses the same divisor, (Lx + Ly) then 1.6, as the other
                    ' blocks with these tables.
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k24 * k25 * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + qlx) / 1.6 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        If (__Tb1_0_Button1.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button2.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0269
            ak(1) = 0.0282
            ak(2) = 0.0292
            ak(3) = 0.0301
            ak(4) = 0.0309
            ak(5) = 0.0314
            ak(6) = 0.0319
            ak(7) = 0.032
            ak(8) = 0.0323
            ak(9) = 0.0324
            ak(10) = 0.0324
            ak(11) = 0.0323
            ak(12) = 0.0321
            ak(13) = 0.0319
            ak(14) = 0.0316
            ak(15) = 0.0313
            ak(16) = 0.0308
            ak(17) = 0.0306
            ak(18) = 0.0302
            ak(19) = 0.0299
            ak(20) = 0.0294

            ad(0) = 0.0269
            ad(1) = 0.0255
            ad(2) = 0.0242
            ad(3) = 0.0228
            ad(4) = 0.0214
            ad(5) = 0.0202
            ad(6) = 0.0188
            ad(7) = 0.0176
            ad(8) = 0.0165
            ad(9) = 0.0154
            ad(10) = 0.0144
            ad(11) = 0.0134
            ad(12) = 0.0125
            ad(13) = 0.0117
            ad(14) = 0.0109
            ad(15) = 0.0097
            ad(16) = 0.0096
            ad(17) = 0.0089
            ad(18) = 0.0084
            ad(19) = 0.0078
            ad(20) = 0.0074


            bk(0) = 0.0625
            bk(1) = 0.0655
            bk(2) = 0.0675
            bk(3) = 0.0691
            bk(4) = 0.0703
            bk(5) = 0.071
            bk(6) = 0.0711
            bk(7) = 0.0711
            bk(8) = 0.0709
            bk(9) = 0.0703
            bk(10) = 0.0695
            bk(11) = 0.0686
            bk(12) = 0.0678
            bk(13) = 0.0668
            bk(14) = 0.0657
            bk(15) = 0.0645
            bk(16) = 0.0635
            bk(17) = 0.0622
            bk(18) = 0.0612
            bk(19) = 0.0599
            bk(20) = 0.0588

            bd(0) = 0.0625
            bd(1) = 0.059
            bd(2) = 0.0558
            bd(3) = 0.0522
            bd(4) = 0.0488
            bd(5) = 0.0454
            bd(6) = 0.0421
            bd(7) = 0.0391
            bd(8) = 0.0361
            bd(9) = 0.0334
            bd(10) = 0.031
            bd(11) = 0.0286
            bd(12) = 0.0265
            bd(13) = 0.0245
            bd(14) = 0.0228
            bd(15) = 0.0211
            bd(16) = 0.0196
            bd(17) = 0.0183
            bd(18) = 0.0169
            bd(19) = 0.016
            bd(20) = 0.0147
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k24 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' Here k23 goes to Text3(3) and k24 to Text3(1). For Lx/Ly = 1.5 and k25 = 12,
                    ' these are 83400 and 37200, the same amounts as in the first block with these
                    ' tables.
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * k25 * 100000, "0")
                    Me.Text3(1).Text = VB6.Format(Val(Me.Text3(1).Text) + k24 * k25 * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + qlx) / 1.6 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If

        ' This is the last scheme block. Its failure branch is the final jump to L0 before the
        ' call to raspr1.
        If (__Tb1_0_Button2.Checked And __Tb1_1_Button1.Checked And __Tb1_2_Button1.Checked And __Tb1_3_Button2.Checked) Then
            If qlx / qly > 2 Then
                Label9.Text = "При заданной схеме при распределенной нагрузке должно быть Lx/Ly <= 2.0 !"
                Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
                Image2.Visible = True
                Image1.Visible = False
                Timer2.Enabled = True
                ifix = 1
                GoTo L0
            End If
            ak(0) = 0.0269
            ak(1) = 0.0282
            ak(2) = 0.0292
            ak(3) = 0.0301
            ak(4) = 0.0309
            ak(5) = 0.0314
            ak(6) = 0.0319
            ak(7) = 0.032
            ak(8) = 0.0323
            ak(9) = 0.0324
            ak(10) = 0.0324
            ak(11) = 0.0323
            ak(12) = 0.0321
            ak(13) = 0.0319
            ak(14) = 0.0316
            ak(15) = 0.0313
            ak(16) = 0.0308
            ak(17) = 0.0306
            ak(18) = 0.0302
            ak(19) = 0.0299
            ak(20) = 0.0294

            ad(0) = 0.0269
            ad(1) = 0.0255
            ad(2) = 0.0242
            ad(3) = 0.0228
            ad(4) = 0.0214
            ad(5) = 0.0202
            ad(6) = 0.0188
            ad(7) = 0.0176
            ad(8) = 0.0165
            ad(9) = 0.0154
            ad(10) = 0.0144
            ad(11) = 0.0134
            ad(12) = 0.0125
            ad(13) = 0.0117
            ad(14) = 0.0109
            ad(15) = 0.0097
            ad(16) = 0.0096
            ad(17) = 0.0089
            ad(18) = 0.0084
            ad(19) = 0.0078
            ad(20) = 0.0074


            bk(0) = 0.0625
            bk(1) = 0.0655
            bk(2) = 0.0675
            bk(3) = 0.0691
            bk(4) = 0.0703
            bk(5) = 0.071
            bk(6) = 0.0711
            bk(7) = 0.0711
            bk(8) = 0.0709
            bk(9) = 0.0703
            bk(10) = 0.0695
            bk(11) = 0.0686
            bk(12) = 0.0678
            bk(13) = 0.0668
            bk(14) = 0.0657
            bk(15) = 0.0645
            bk(16) = 0.0635
            bk(17) = 0.0622
            bk(18) = 0.0612
            bk(19) = 0.0599
            bk(20) = 0.0588

            bd(0) = 0.0625
            bd(1) = 0.059
            bd(2) = 0.0558
            bd(3) = 0.0522
            bd(4) = 0.0488
            bd(5) = 0.0454
            bd(6) = 0.0421
            bd(7) = 0.0391
            bd(8) = 0.0361
            bd(9) = 0.0334
            bd(10) = 0.031
            bd(11) = 0.0286
            bd(12) = 0.0265
            bd(13) = 0.0245
            bd(14) = 0.0228
            bd(15) = 0.0211
            bd(16) = 0.0196
            bd(17) = 0.0183
            bd(18) = 0.0169
            bd(19) = 0.016
            bd(20) = 0.0147
            x1 = -1
            If (qlx / qly = 2) Then qly1 = qly + 0.001

            For i1 = 100 To 195 Step 5
                x1 = (x1 + 1)
                If (qlx / qly1 >= i1 / 100) And (qlx / qly1 < (i1 + 5) / 100) Then
                    k22 = (qlx / qly - i1 / 100) / 0.05 * (ak(x1 + 1) - ak(x1)) + ak(x1)
                    k21 = (qlx / qly - i1 / 100) / 0.05 * (ad(x1 + 1) - ad(x1)) + ad(x1)
                    k23 = (qlx / qly - i1 / 100) / 0.05 * (bk(x1 + 1) - bk(x1)) + bk(x1)
                    k24 = (qlx / qly - i1 / 100) / 0.05 * (bd(x1 + 1) - bd(x1)) + bd(x1)
                    k25 = qr * qlx * qly
                    Me.Text3(4).Text = VB6.Format(Val(Me.Text3(4).Text) + k21 * k25 * 100000, "0")
                    Me.Text3(5).Text = VB6.Format(Val(Me.Text3(5).Text) + k22 * k25 * 100000, "0")
                    ' In this last pairing, k23 goes to Text3(3) and k24 to Text3(0).
                    Me.Text3(3).Text = VB6.Format(Val(Me.Text3(3).Text) + k23 * k25 * 100000, "0")
                    Me.Text3(0).Text = VB6.Format(Val(Me.Text3(0).Text) + k24 * k25 * 100000, "0")
                    Me.Text3(7).Text = VB6.Format(Val(Me.Text3(7).Text) + k25 / (qly + qlx) / 1.6 * 1000, "0")
                    krr = krr + 1
                End If
            Next i1
        End If
        ' This call is reached only when no block failed its ratio check, because every failure
        ' jumps past it to L0.
        raspr1()
' Every failed ratio check lands here, so the routine ends without calling raspr1.
L0:
    End Sub
End Class
End Namespace
