' Sums the values of a set of closed-form load expressions at a point and stores them in fields
' shared across the partial class. Which expressions apply depends on the checked toolbar buttons,
' the Checked states of Ch3 and Ch4, irisq, itrpro and the visibility of Tb4 items. rism1 runs
' sixteen top-level If blocks in order. Each matching block reads an intensity qprip from text
' boxes, works out a position qrtx from isq and qsc (or takes qrtx1), and adds the expression's
' value at qrtx to qrtq. When kraspr and qmtrans_tm are both zero, it also adds a value at a fixed
' point to qrtqf, and either zeroes qmaxleft/qmaxright or adds end values to them or to
' qmaxleftall/qmaxrightall. Several blocks share the same button test, so one call can add several
' contributions, and the last matching block decides kesza.
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Worked numbers below use qprip = 10 and qpril = 6, so qprip·qpril² = 360. Every result is
    ''' added to the field's existing value. The method never zeroes qrtq, qrtqf, qmaxleftall or
    ''' qmaxrightall itself, so each call adds onto whatever they held before. qprip is a shared
    ''' field that each block overwrites, so the blocks must keep their order for each to use its
    ''' own intensity.
    ''' </summary>
    Private Sub rism1()
        Dim krl As Short
        ' frr is the evaluation point for qrtqf and the end fields. Blocks set it to qpril / 2, 0
        ' or qpril just before the expression that reads it.
        Dim frr As Double

        ' Block pairs with the same button test both run, so this block and the next one each add
        ' to qrtq in a single call.
        If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Then
            ' And binds tighter than Or, so this reads as (Ch3 and Ch4 checked and irisq = 1) or
            ' irisq = 2. With irisq = 2 the summed intensity is used whatever the check boxes
            ' show. If none of the three tests matches, qprip keeps the value it held before this
            ' block.
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                ' Val reads the leading numeric part of the text and returns 0 for empty or
                ' non-numeric text, so a blank box adds nothing to the sum.
                qprip = Val(Text10.Text) + qrtqsv + Val(Text100.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text10.Text) + qrtqsv
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text100.Text)
            End If
            ' Example: isq = 130 and qsc = 0.05 give qrtx = (130 − 30) · 0.05 = 5.
            qrtx = (isq - 30) * qsc
            ' A nonzero qrtx1 replaces the derived position outright. A qrtx1 of exactly 0 cannot
            ' be forced this way and falls back to the isq-based value.
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The operators run left to right, so this is (qprip·qrtx/2)·(qpril − qrtx). Example:
            ' qrtx = 2 gives 10·2/2·4 = 40. The expression is 0 at both qrtx = 0 and qrtx = qpril.
            qrtq = qprip * qrtx / 2 * (qpril - qrtx) + qrtq
            ' kesza is 0 in every block that zeroes qmaxleft/qmaxright, and 1 in every block that
            ' adds end values. Since blocks run in order, the last matching block's value stands.
            kesza = 0
            ' qrtqf and the end fields change only when kraspr and qmtrans_tm are both 0.
            ' Otherwise only qrtq is updated.
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    ' Evaluating at the midpoint gives qprip·qpril²/8, which is 45 for the sample
                    ' numbers.
                    frr = qpril / 2
                    ' Every block that evaluates qrtqf at qpril / 2 sets this text to "5/48".
                    ' Blocks that evaluate it at frr = 0 set "1/4".
                    sqrtqf = "5/48"
                    qrtqf = qprip * frr / 2 * (qpril - frr) + qrtqf
                    ' The expression is 0 at both ends, so end values are cleared rather than
                    ' accumulated.
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                ' This is the Ch3-only case. The test is irisq <> 2, unlike the irisq = 1 test
                ' used when picking qprip, so other irisq values also pass here.
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * frr / 2 * (qpril - frr) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If

        ' This block reads its intensity from the Text1 array instead of Text10/Text100, and adds
        ' a second contribution on the same buttons as the previous block.
        If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True Then 'min parab
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                ' The qrtqsv term added in the previous block is not part of this intensity.
                qprip = Val(Text1(3).Text) + Val(Text1(7).Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text1(3).Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text1(7).Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The expression is symmetric. Positions past qpril / 2 use the distance qpril − qrtx
            ' from the far end. Both branches give qprip·qpril²/12 = 30 at the midpoint, and 0 at
            ' the ends.
            If qrtx <= qpril / 2 Then
                qrtq = qprip * qpril * qrtx / 4 * (1 - 4 / 3 * (qrtx ^ 2) / qpril ^ 2) + qrtq
            End If
            If qrtx > qpril / 2 Then
                qrtq = qprip * qpril * (qpril - qrtx) / 4 * (1 - 4 / 3 * (qpril - qrtx) ^ 2 / qpril ^ 2) + qrtq
            End If


            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    ' frr = qpril / 2 makes this qprip·qpril²/12, which is 30 for the sample
                    ' numbers.
                    qrtqf = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If

        ' This block uses the same intensity sources as the first block, but a different
        ' expression.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True Then
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text10.Text) + qrtqsv + Val(Text100.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text10.Text) + qrtqsv
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text100.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' At qrtx = 0 the bracket is 1, giving −qprip·qpril²/8 = −45. At qpril/2 it is −0.5,
            ' giving +22.5. At qpril it is 1 − 5 + 4 = 0, giving 0.
            qrtq = -qprip * (qpril ^ 2) / 8 * (1 - 5 * qrtx / qpril + 4 * (qrtx ^ 2) / qpril ^ 2) + qrtq
            ' A 1 here marks that this block adds a nonzero end value below.
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 8 * (1 - 5 * frr / qpril + 4 * (frr ^ 2) / qpril ^ 2) + qrtqf
                    ' frr is reset so the next statement starts at the near end.
                    frr = 0
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' With frr = 0 the bracket is 1, so this adds −45 to qmaxleftall for the
                    ' sample numbers.
                    qmaxleftall = -qprip * (qpril ^ 2) / 8 * (1 - 5 * frr / qpril + 4 * (frr ^ 2) / qpril ^ 2) + qmaxleftall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 8 * (1 - 5 * frr / qpril + 4 * (frr ^ 2) / qpril ^ 2) + qrtqf
                    frr = 0
                    ' Only the near end carries a value. The expression is 0 at frr = qpril, which
                    ' is why qmaxright is set to 0 rather than accumulated.
                    qmaxleft = -qprip * (qpril ^ 2) / 8 * (1 - 5 * frr / qpril + 4 * (frr ^ 2) / qpril ^ 2) + qmaxleft
                    qmaxright = 0
                End If
            End If
        End If

        ' This block is the Text1-array counterpart of the previous block, on the same buttons.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True Then 'max parab
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text1(3).Text) + Val(Text1(7).Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text1(3).Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text1(7).Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            If qrtx <= qpril / 2 Then
                ' Here (qpril − qrtx)/qpril lies between 0.5 and 1. At qrtx = qpril/2 this branch
                ' and the next both give 17/384 of qprip·qpril², about 15.94 for the sample
                ' numbers, so the two pieces meet.
                qrtq = qprip * (qpril ^ 2) * (11 / 64 * (qpril - qrtx) / qpril - 1 / 4 * ((qpril - qrtx) / qpril - 1 / 3) - 1 / 2 * (((qpril - qrtx) / qpril - 1 / 2) ^ 2) + 1 / 3 * (((qpril - qrtx) / qpril - 1 / 2) ^ 3)) + qrtq
            End If
            If qrtx > qpril / 2 Then
                ' At qrtx = qpril the factor (qpril − qrtx) is 0, so the far end contributes 0.
                qrtq = qprip * qpril * (qpril - qrtx) * (11 / 64 - 1 / 3 * (qpril - qrtx) ^ 2 / qpril ^ 2) + qrtq
            End If

            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) * (11 / 64 * (qpril - frr) / qpril - 1 / 4 * ((qpril - frr) / qpril - 1 / 3) - 1 / 2 * (((qpril - frr) / qpril - 1 / 2) ^ 2) + 1 / 3 * (((qpril - frr) / qpril - 1 / 2) ^ 3)) + qrtqf
                    frr = 0
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' At frr = 0 the bracket works out to 11/64 − 1/6 − 1/8 + 1/24 = −5/64. This
                    ' adds −28.125 for the sample numbers.
                    qmaxleftall = qprip * (qpril ^ 2) * (11 / 64 * (qpril - frr) / qpril - 1 / 4 * ((qpril - frr) / qpril - 1 / 3) - 1 / 2 * (((qpril - frr) / qpril - 1 / 2) ^ 2) + 1 / 3 * (((qpril - frr) / qpril - 1 / 2) ^ 3)) + qmaxleftall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) * (11 / 64 * (qpril - frr) / qpril - 1 / 4 * ((qpril - frr) / qpril - 1 / 3) - 1 / 2 * (((qpril - frr) / qpril - 1 / 2) ^ 2) + 1 / 3 * (((qpril - frr) / qpril - 1 / 2) ^ 3)) + qrtqf
                    frr = 0
                    ' qmaxleft gets the same −5/64 · qprip · qpril² as qmaxleftall. qmaxright
                    ' stays 0 because this expression vanishes at the far end.
                    qmaxleft = qprip * (qpril ^ 2) * (11 / 64 * (qpril - frr) / qpril - 1 / 4 * ((qpril - frr) / qpril - 1 / 3) - 1 / 2 * (((qpril - frr) / qpril - 1 / 2) ^ 2) + 1 / 3 * (((qpril - frr) / qpril - 1 / 2) ^ 3)) + qmaxleft
                    qmaxright = 0
                End If
            End If
        End If

        ' This block evaluates an expression that is equal at both ends, so both left and right
        ' end fields receive values.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True Then
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text10.Text) + qrtqsv + Val(Text100.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text10.Text) + qrtqsv
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text100.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The bracket is 1 at qrtx = 0, −0.5 at qpril/2 and 1 at qpril. That gives −30, +15
            ' and −30 for the sample numbers.
            qrtq = -qprip * (qpril ^ 2) / 12 * (1 - 6 * qrtx / qpril + 6 * (qrtx ^ 2) / qpril ^ 2) + qrtq
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' At frr = 0 this adds −qprip·qpril²/12, which is −30.
                    qmaxleftall = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qmaxleftall
                    frr = qpril
                    ' At frr = qpril the bracket is 1 − 6 + 6 = 1, so the right end gets the same
                    ' −30 as the left.
                    qmaxrightall = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qmaxrightall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qrtqf
                    frr = 0
                    qmaxleft = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qmaxleft
                    frr = qpril
                    ' In the Ch3-only case both qmaxleft and qmaxright accumulate the −30 end
                    ' value.
                    qmaxright = -qprip * (qpril ^ 2) / 12 * (1 - 6 * frr / qpril + 6 * (frr ^ 2) / qpril ^ 2) + qmaxright
                End If
            End If
        End If

        ' This block uses the Text1-array counterpart on the button 2 and button 5 pair.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True Then 'mom parab
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text1(3).Text) + Val(Text1(7).Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text1(3).Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text1(7).Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            If qrtx <= qpril / 2 Then
                ' The same symmetric expression as the min block, shifted down by a constant 5/96
                ' · qprip · qpril². That constant is −18.75 for the sample numbers.
                qrtq = qprip * qpril * qrtx / 4 * (1 - 4 / 3 * (qrtx ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qrtq
            End If
            If qrtx > qpril / 2 Then
                qrtq = qprip * qpril * (qpril - qrtx) / 4 * (1 - 4 / 3 * (qpril - qrtx) ^ 2 / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qrtq
            End If

            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' With frr = 0 only the constant remains, so −18.75 is added.
                    qmaxleftall = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qmaxleftall
                    frr = qpril
                    qmaxrightall = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qmaxrightall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qrtqf
                    frr = 0
                    qmaxleft = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qmaxleft
                    frr = qpril
                    qmaxright = qprip * qpril * frr / 4 * (1 - 4 / 3 * (frr ^ 2) / qpril ^ 2) - 5 / 96 * qprip * qpril ^ 2 + qmaxright
                End If
            End If
        End If

        ' Both blocks on the button 2 and button 6 pair zero the end fields and set kesza to 0.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text10.Text) + qrtqsv + Val(Text100.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text10.Text) + qrtqsv
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text100.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' itrpro decides which end the position is measured from. Any value other than 6 uses
            ' qpril − qrtx, and 6 uses qrtx itself. Both forms reach −qprip·qpril²/2 = −180 at
            ' their extreme point.
            If itrpro <> 6 Then
                qrtq = -qprip * ((qpril - qrtx) ^ 2) / 2 + qrtq
            End If
            If itrpro = 6 Then
                ' With itrpro = 6, qrtx = 0 gives 0 and qrtx = qpril gives −180.
                qrtq = -qprip * (qrtx ^ 2) / 2 + qrtq
            End If
            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    ' qrtqf always uses the qpril − frr form at frr = 0, whatever itrpro is. That
                    ' gives −180 for the sample numbers.
                    qrtqf = -qprip * ((qpril - frr) ^ 2) / 2 + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    qrtqf = -qprip * ((qpril - frr) ^ 2) / 2 + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If
        ' This block uses the Text1-array intensity on the button 2 and button 6 pair, with
        ' separate formulas on each side of qpril/2.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then 'ravn ver p/parab
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text1(3).Text) + Val(Text1(7).Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text1(3).Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text1(7).Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            If itrpro <> 6 Then
                If qrtx > qpril / 2 Then
                    ' Dividing by (1 / 2) doubles the value, so this equals −qprip·(qpril −
                    ' qrtx)³/(3·qpril). At qrtx = qpril/2 that is −qprip·qpril²/24 = −15.
                    qrtq = -qprip * (qpril - qrtx) / (1 / 2) / qpril * (qpril - qrtx) / 2 * (qpril - qrtx) / 3 + qrtq
                End If
                If qrtx <= qpril / 2 Then
                    ' For qrtx ≤ qpril/2 this applies. At qrtx = qpril/2 the last two terms vanish
                    ' and the first gives −15, matching the other branch. At qrtx = 0 the sum is
                    ' −qprip·qpril²/4 = −90.
                    qrtq = -qprip * 0.5 * qpril / 2 * (0.5 * qpril - qrtx + 0.5 * qpril / 3) - (qprip * qrtx / (0.5) / qpril) * (0.5 * qpril - qrtx) * (0.5 * qpril - qrtx) / 2 - ((qprip - (qprip * qrtx / (0.5) / qpril)) * (0.5 * qpril - qrtx) / 2) * (0.5 * qpril - qrtx) * 2 / 3 + qrtq
                End If
            Else
                ' qrlt mirrors the position, so itrpro = 6 runs the same two formulas measured
                ' from the other end.
                Dim qrlt As Double
                qrlt = qpril - qrtx
                If qrlt > qpril / 2 Then
                    qrtq = -qprip * (qpril - qrlt) / (1 / 2) / qpril * (qpril - qrlt) / 2 * (qpril - qrlt) / 3 + qrtq
                End If
                If qrlt <= qpril / 2 Then
                    qrtq = -qprip * 0.5 * qpril / 2 * (0.5 * qpril - qrlt + 0.5 * qpril / 3) - (qprip * qrlt / (0.5) / qpril) * (0.5 * qpril - qrlt) * (0.5 * qpril - qrlt) / 2 - ((qprip - (qprip * qrlt / (0.5) / qpril)) * (0.5 * qpril - qrlt) / 2) * (0.5 * qpril - qrlt) * 2 / 3 + qrtq
                End If
            End If
            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    ' At frr = 0 the middle term drops out and the result is −qprip·qpril²/4,
                    ' which is −90. This is computed whatever itrpro is.
                    qrtqf = -qprip * 0.5 * qpril / 2 * (0.5 * qpril - frr + 0.5 * qpril / 3) - (qprip * frr / (0.5) / qpril) * (0.5 * qpril - frr) * (0.5 * qpril - frr) / 2 - ((qprip - (qprip * frr / (0.5) / qpril)) * (0.5 * qpril - frr) / 2) * (0.5 * qpril - frr) * 2 / 3 + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    qrtqf = -qprip * 0.5 * qpril / 2 * (0.5 * qpril - frr + 0.5 * qpril / 3) - (qprip * frr / (0.5) / qpril) * (0.5 * qpril - frr) * (0.5 * qpril - frr) / 2 - ((qprip - (qprip * frr / (0.5) / qpril)) * (0.5 * qpril - frr) / 2) * (0.5 * qpril - frr) * 2 / 3 + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If
        ' This block runs only when Tb4 item 4 is visible. It reads its intensity from
        ' Text16/Text160, and can add to qrtq on top of the two blocks above.
        If Tb4.Items(4).Visible = True And _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then 'ravn trp
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                ' With irisq = 2 the two boxes are summed whatever the check boxes show, the same
                ' as in the other blocks.
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text16.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text160.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            If itrpro <> 6 Then
                ' For itrpro other than 6, qrtx = 0 gives −qprip·qpril²/6 = −60, and qrtx = qpril
                ' gives 0.
                qrtq = -qprip * (qpril - qrtx) ^ 3 / qpril / 6 + qrtq
            End If
            If itrpro = 6 Then
                ' For itrpro = 6, qrtx = qpril gives −qprip·qpril²/2·(2/3) = −120, and qrtx = 0
                ' gives 0.
                qrtq = -qprip * (qrtx ^ 2) / 2 * (1 - qrtx / 3 / qpril) + qrtq
            End If
            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    If itrpro <> 6 Then
                        qrtqf = -qprip * (qpril - frr) ^ 3 / qpril / 6 + qrtqf
                    End If
                    If itrpro = 6 Then
                        ' The itrpro = 6 form is evaluated at the far end instead of frr = 0. That
                        ' adds −120, versus −60 for the other branch.
                        frr = qpril
                        qrtqf = -qprip * (frr ^ 2) / 2 * (1 - frr / 3 / qpril) + qrtqf
                    End If
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    If itrpro <> 6 Then
                        qrtqf = -qprip * (qpril - frr) ^ 3 / qpril / 6 + qrtqf
                    End If
                    If itrpro = 6 Then
                        frr = qpril
                        qrtqf = -qprip * (frr ^ 2) / 2 * (1 - frr / 3 / qpril) + qrtqf
                    End If
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If
        ' This block is the Tb4 item 3 counterpart, using Text14/Text140. Its two itrpro forms are
        ' those of the previous block with the ends swapped.
        If Tb4.Items(3).Visible = True And _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Then 'ravn kv p/parab
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text14.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text140.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            If itrpro <> 6 Then
                ' At qrtx = 0 this gives −qprip·qpril²/2·(2/3) = −120, and at qpril it gives 0.
                qrtq = -qprip * (qpril - qrtx) ^ 2 / 2 * (1 - (qpril - qrtx) / 3 / qpril) + qrtq
            End If
            If itrpro = 6 Then
                ' At qrtx = qpril this gives −qprip·qpril²/6 = −60.
                qrtq = -qprip * qrtx ^ 3 / qpril / 6 + qrtq
            End If

            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    If itrpro <> 6 Then
                        qrtqf = -qprip * (qpril - frr) ^ 2 / 2 * (1 - (qpril - frr) / 3 / qpril) + qrtqf
                    End If
                    If itrpro = 6 Then
                        frr = qpril
                        ' qrtqf gets −60 here against −120 in the itrpro <> 6 branch.
                        qrtqf = -qprip * (frr ^ 3) / qpril / 6 + qrtqf
                    End If
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = 0
                    sqrtqf = "1/4"
                    If itrpro <> 6 Then
                        qrtqf = -qprip * (qpril - frr) ^ 2 / 2 * (1 - (qpril - frr) / 3 / qpril) + qrtqf
                    End If
                    If itrpro = 6 Then
                        frr = qpril
                        qrtqf = -qprip * (frr ^ 3) / qpril / 6 + qrtqf
                    End If
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If

        ' This block runs on the same buttons as the first two blocks, but only when Tb4 item 3 is
        ' visible, and adds a third contribution to qrtq.
        If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True And Tb4.Items(3).Visible = True Then 'treug p/kv
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text14.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text140.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The expression is 0 at both ends. At qrtx = qpril/2 it is qprip·qpril²/16 = 22.5.
            qrtq = qprip * qrtx / 6 / qpril * (qpril ^ 2 - (qrtx ^ 2)) + qrtq
            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    ' qrtqf takes that midpoint value, 22.5 for the sample numbers.
                    qrtqf = qprip * frr / 6 / qpril * (qpril ^ 2 - (frr ^ 2)) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * frr / 6 / qpril * (qpril ^ 2 - (frr ^ 2)) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If
        ' This block is the Tb4 item 4 counterpart, using Text16/Text160. The expression is the
        ' previous one with qrtx replaced by qpril − qrtx, so it has the same 22.5 at the
        ' midpoint.
        If _Toolbar3_Button1.Checked = True And _Toolbar3_Button4.Checked = True And Tb4.Items(4).Visible = True Then 'treug p/tr-q
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text16.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text160.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' Both ends give 0, which is why the end fields are zeroed below.
            qrtq = qprip * (qpril - qrtx) / 6 / qpril * (qpril ^ 2 - ((qpril - qrtx) ^ 2)) + qrtq

            kesza = 0
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril - frr) / 6 / qpril * (qpril ^ 2 - ((qpril - frr) ^ 2)) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril - frr) / 6 / qpril * (qpril ^ 2 - ((qpril - frr) ^ 2)) + qrtqf
                    qmaxleft = 0
                    qmaxright = 0
                End If
            End If
        End If
        ' This block runs only with Tb4 item 3 visible, on the button 2 and button 5 pair, and
        ' adds end values at both ends.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True And Tb4.Items(3).Visible = True Then 'treug s/kv
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text14.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text140.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The bracket is −2 at qrtx = 0, 1.25 at qpril/2 and −3 at qpril. That gives −12, 7.5
            ' and −18 for the sample numbers.
            qrtq = qprip * (qpril ^ 2) / 60 * (9 * qrtx / qpril - 10 * (qrtx ^ 3) / (qpril ^ 3) - 2) + qrtq
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' The left end adds −12 and the right end adds −18, so unlike the button 5
                    ' block above, the two ends differ.
                    qmaxleftall = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qmaxleftall
                    frr = qpril
                    qmaxrightall = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qmaxrightall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qrtqf
                    frr = 0
                    ' In the Ch3-only case the same −12 and −18 go to qmaxleft and qmaxright.
                    qmaxleft = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qmaxleft
                    frr = qpril
                    qmaxright = qprip * (qpril ^ 2) / 60 * (9 * frr / qpril - 10 * (frr ^ 3) / (qpril ^ 3) - 2) + qmaxright
                End If
            End If
        End If

        ' This block is the Tb4 item 4 counterpart of the previous block, with qrtx replaced by
        ' qpril − qrtx. The end values swap: −18 at frr = 0 and −12 at frr = qpril.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button5.Checked = True And Tb4.Items(4).Visible = True Then 'treug s/trp
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text16.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text160.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If

            ' The midpoint value is unchanged at 7.5, since qpril − qpril/2 = qpril/2.
            qrtq = qprip * (qpril ^ 2) / 60 * (9 * (qpril - qrtx) / qpril - 10 * ((qpril - qrtx) ^ 3) / (qpril ^ 3) - 2) + qrtq
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    qmaxleftall = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qmaxleftall
                    frr = qpril
                    qmaxrightall = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qmaxrightall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qrtqf
                    frr = 0
                    qmaxleft = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qmaxleft
                    frr = qpril
                    qmaxright = qprip * (qpril ^ 2) / 60 * (9 * (qpril - frr) / qpril - 10 * ((qpril - frr) ^ 3) / (qpril ^ 3) - 2) + qmaxright
                End If
            End If
        End If

        ' This block runs only with Tb4 item 3 visible, on the button 2 and button 4 pair. Only
        ' the near end gets a value.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And Tb4.Items(3).Visible = True Then 'kv p/max p
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text14.Text) + Val(Text140.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text14.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text140.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The bracket is 7 at qrtx = 0, −4 at qpril/2 and 0 at qpril. That gives −21, +12 and
            ' 0 for the sample numbers.
            qrtq = -qprip * (qpril ^ 2) / 120 * (7 - 27 * qrtx / qpril + 20 * (qrtx ^ 3) / qpril ^ 3) + qrtq
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 120 * (7 - 27 * frr / qpril + 20 * (frr ^ 3) / qpril ^ 3) + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' Only qmaxleftall is updated, by −21, because the far-end value is 0.
                    qmaxleftall = -qprip * (qpril ^ 2) / 120 * (7 - 27 * frr / qpril + 20 * (frr ^ 3) / qpril ^ 3) + qmaxleftall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 120 * (7 - 27 * frr / qpril + 20 * (frr ^ 3) / qpril ^ 3) + qrtqf
                    frr = 0
                    qmaxleft = -qprip * (qpril ^ 2) / 120 * (7 - 27 * frr / qpril + 20 * (frr ^ 3) / qpril ^ 3) + qmaxleft
                    ' The expression vanishes at frr = qpril, so the right end stays 0.
                    qmaxright = 0
                End If
            End If
        End If
        ' This block is the Tb4 item 4 counterpart, using Text16/Text160, also with only the near
        ' end non-zero.
        If _Toolbar3_Button2.Checked = True And _Toolbar3_Button4.Checked = True And Tb4.Items(4).Visible = True Then 'trp p/max p
            If Ch3.Checked = True And Ch4.Checked = True And irisq = 1 Or irisq = 2 Then
                qprip = Val(Text16.Text) + Val(Text160.Text)
            End If
            If Ch3.Checked = True And Ch4.Checked = False And irisq = 1 Then
                qprip = Val(Text16.Text)
            End If
            If Ch3.Checked = False And Ch4.Checked = True And irisq = 1 Then
                qprip = Val(Text160.Text)
            End If
            qrtx = (isq - 30) * qsc
            If qrtx1 <> 0 Then
                qrtx = qrtx1
            End If
            ' The bracket is 2 at qrtx = 0, −0.875 at qpril/2 and 2 − 12 + 15 − 5 = 0 at qpril.
            ' That gives −24, +10.5 and 0 for the sample numbers.
            qrtq = -qprip * (qpril ^ 2) / 30 * (2 - 12 * qrtx / qpril + 15 * (qrtx ^ 2) / qpril ^ 2 - 5 * (qrtx ^ 3) / qpril ^ 3) + qrtq
            kesza = 1
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 30 * (2 - 12 * frr / qpril + 15 * (frr ^ 2) / qpril ^ 2 - 5 * (frr ^ 3) / qpril ^ 3) + qrtqf
                End If
            End If
            If kraspr = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = True Or irisq = 2 Then
                    frr = 0
                    ' qmaxleftall receives the −24 near-end value.
                    qmaxleftall = -qprip * (qpril ^ 2) / 30 * (2 - 12 * frr / qpril + 15 * (frr ^ 2) / qpril ^ 2 - 5 * (frr ^ 3) / qpril ^ 3) + qmaxleftall
                End If
            End If
            If krl = 0 And qmtrans_tm = 0 Then
                If Ch3.Checked = True And Ch4.Checked = False And irisq <> 2 Then
                    frr = qpril / 2
                    sqrtqf = "5/48"
                    qrtqf = -qprip * (qpril ^ 2) / 30 * (2 - 12 * frr / qpril + 15 * (frr ^ 2) / qpril ^ 2 - 5 * (frr ^ 3) / qpril ^ 3) + qrtqf
                    frr = 0
                    qmaxleft = -qprip * (qpril ^ 2) / 30 * (2 - 12 * frr / qpril + 15 * (frr ^ 2) / qpril ^ 2 - 5 * (frr ^ 3) / qpril ^ 3) + qmaxleft
                    ' qmaxright is zeroed because the expression is 0 at the far end, as in the
                    ' other button 2 and button 4 blocks.
                    qmaxright = 0
                End If
            End If
        End If
    End Sub
End Class
End Namespace
