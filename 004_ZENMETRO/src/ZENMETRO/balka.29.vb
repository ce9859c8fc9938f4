' Computes the support moments of a multi-span beam that can have an overhang at either end. It
' first sums the moments that the load tables on formq produce at the support of each overhang
' (spans 6 and 12). It then walks the interior spans 7 to 11 through rism and risqq and turns the
' accumulated per-span values into right-hand sides of a tridiagonal three-moment system, which it
' solves into jmm (full load) and jmm_ (flagged subset). From those moments and the heights of p4
' and p3 it derives the scales qsc1x and qsc1y, then passes every span to rism and risqq again.
' Almost all state lives in class fields (st12, st13, jm, jqjx, qrmmaxi, the Option7 radios, the
' Toolbar3 buttons), so the calls to ch3jk, rism, risqq and rkorr must keep this order, with the
' flags iop7, ijjdd and ipodp bracketed as shown.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Math
Imports System.Runtime.InteropServices

Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Has three paths. When ikons is 0 after ch3jk, it makes a single risqq call and returns. When
    ''' imntop is 1, it jumps straight to the drawing loop at label 2 and handles only the span
    ''' remembered in im3res. In every other case it runs the full overhang sums, the equation
    ''' solve, the scaling and the drawing pass.
    ''' </summary>
    Private Sub risq()
        ' im3res is the radio checked on entry and im3 the radio that is checked and enabled
        ' before the equation loop. MSres records which result grid was visible, kod is the first
        ' disabled span index, qpr is the number of unknown support moments, and im31 holds the
        ' saved iop7 flag.
        Dim kod, im3res, im3, MSres, im31, opr, qpr, i, j, ix As Short
        ' zapr to zapr3 and sf to sf3 carry the previous span's position and weight values into
        ' the next span's equation row, one pair per accumulator set. h is the elimination
        ' multiplier.
        Dim h, zapr, zapr1, zapr2, zapr3 As Single
        ' mp1 and mp2 are the moment ranges used for scaling. macsht1, macsht5, mmakM and mmakMM
        ' are candidate pixels-per-unit scales for p4. zapnr parks qmtrans_tm while rism runs.
        Dim sf, sf1, sf2, sf3, zapnr, mp1, mp2, macsht1, macsht5, mmakM, mmakMM As Double
        Dim rc2rem, prov As String
        ' These strings hold the Checked states of Toolbar3 buttons 1, 2, 4, 5 and 6. The routine
        ' forces its own per-span settings and later puts the user's choice back with CBool.
        Dim p5s, p4s, p3s, p2s, p1s As String


        ' FreeFile returns the lowest unused file number, so 2 means file number 1 is open; in
        ' that case the routine does nothing.
        If FreeFile() = 2 Then Exit Sub
        If ist28 = 1 Then Exit Sub

        ' The radios are hidden while the routine cycles through them. im3res remembers which one
        ' the user had checked so it can be re-selected at the end; it stays 0 if none was
        ' checked.
        For i = 6 To 12
            Option7(i).Visible = False
            If Option7(i).Checked = True Then im3res = i
        Next i

        p5s = CStr(_Toolbar3_Button1.Checked)
        p4s = CStr(_Toolbar3_Button2.Checked)
        p3s = CStr(_Toolbar3_Button4.Checked)
        p2s = CStr(_Toolbar3_Button5.Checked)
        p1s = CStr(_Toolbar3_Button6.Checked)

        ' With imntop = 1, the overhang sums and the maxima tables from the previous run are kept.
        If imntop = 1 Then GoTo 166

        ' These four are pure accumulators, because the table loops below only add to them, so
        ' they must start at zero.
        qmz1 = 0
        qmz2 = 0
        qmz1_all = 0
        qmz2_all = 0

        ' qrmaxi (20 slots per span) and qrmmaxi (6 slots per span) are cleared only for imntop =
        ' 0. Any other value that is not 1 clears the sums but leaves the tables.
        If imntop = 0 Then
            For i = 6 To 12
                For j = 1 To 20
                    qrmaxi(i, j) = 0
                Next j
            Next i
            For i = 6 To 12
                For j = 1 To 6
                    qrmmaxi(i, j) = 0
                Next j
            Next i
        End If

166:
        ' ikons is tested after ch3jk has run, so its value comes from that call.
        qmpre = 0
        ch3jk()
        ' When ikons is 0, the short path draws once with risqq, shows the radios again and exits
        ' without solving anything.
        If ikons <> 0 Then GoTo 167

        risqq() 'Second epure

        For i = 6 To 12
            Option7(i).Visible = True
        Next i
        Exit Sub

167:
        ' imntop = 1 skips the analysis and reuses the moments and scales already held in the
        ' fields.
        If imntop = 1 Then GoTo 2
        ' If several grids are visible, the last one tested wins. All four are hidden during the
        ' computation, and MSres restores one of them at the end.
        If MS1.Visible = True Then MSres = 1
        If MS4.Visible = True Then MSres = 4
        If MS5.Visible = True Then MSres = 5
        If MS6.Visible = True Then MSres = 6
        MS1.Visible = False : MS4.Visible = False
        MS5.Visible = False : MS6.Visible = False
999:    Toolbar3.Visible = False
        p5s = CStr(_Toolbar3_Button1.Checked)
        p4s = CStr(_Toolbar3_Button2.Checked)
        p3s = CStr(_Toolbar3_Button4.Checked)
        p2s = CStr(_Toolbar3_Button5.Checked)
        p1s = CStr(_Toolbar3_Button6.Checked)

        ' The left overhang is used only when Check2(2) is unchecked and its length st12(2,6) is
        ' positive. Flag-0 rows count only in qmz1_all, while flag-1 rows count in both qmz1 and
        ' qmz1_all, so qmz1 is the flagged part of the total.
        If Check2(2).Checked = False And Val(st12(2, 6)) > 0 Then

            ' Point loads in MS1(6) have the force in column 1, the position in column 2 and the
            ' flag in column 3. Rows 1 to Rows-2 are read, skipping row 0 and the last row. The
            ' lever arm is L - position: with L = 2, a load of 5 at 0.5 gives (2 - 0.5)*5 = 7.5.
            For ix = 1 To formq.MS1(6).Rows - 2
                formq.MS1(6).Row = ix
                formq.MS1(6).Col = 3
                If Val(formq.MS1(6).Text) = 0 Then
                    formq.MS1(6).Col = 2
                    prov = CStr(formq.MS1(6).Text)
                    formq.MS1(6).Col = 1
                    qmz1_all = qmz1_all + (Val(st12(2, 6)) - Val(prov)) * Val(formq.MS1(6).Text)
                End If
                formq.MS1(6).Col = 3
                If Val(formq.MS1(6).Text) = 1 Then
                    formq.MS1(6).Col = 2
                    prov = CStr(formq.MS1(6).Text)
                    formq.MS1(6).Col = 1
                    qmz1 = qmz1 + (Val(st12(2, 6)) - Val(prov)) * Val(formq.MS1(6).Text)
                    qmz1_all = qmz1_all + (Val(st12(2, 6)) - Val(prov)) * Val(formq.MS1(6).Text)
                End If
            Next ix

            ' Blocks in MS6(6) have the intensity in column 1, the start in column 2, the length
            ' in column 3 and the flag in column 4. Each block acts as intensity*length at its
            ' midpoint: L = 3, start 1, length 1, intensity 4 gives (3 - 1.5)*4 = 6. Here any
            ' nonzero flag goes to both sums, while the point and moment tables need exactly 1.
            For ix = 1 To formq.MS6(6).Rows - 2
                formq.MS6(6).Row = ix
                formq.MS6(6).Col = 4
                If Val(formq.MS6(6).Text) = 0 Then
                    formq.MS6(6).Col = 2
                    prov = CStr(formq.MS6(6).Text)
                    formq.MS6(6).Col = 3
                    rc2rem = CStr(formq.MS6(6).Text)
                    formq.MS6(6).Col = 1
                    qmz1_all = qmz1_all + (Val(st12(2, 6)) - (Val(prov) + Val(rc2rem) / 2)) * Val(formq.MS6(6).Text) * Val(rc2rem)
                Else
                    formq.MS6(6).Col = 2
                    prov = CStr(formq.MS6(6).Text)
                    formq.MS6(6).Col = 3
                    rc2rem = CStr(formq.MS6(6).Text)
                    formq.MS6(6).Col = 1
                    qmz1 = qmz1 + (Val(st12(2, 6)) - (Val(prov) + Val(rc2rem) / 2)) * Val(formq.MS6(6).Text) * Val(rc2rem)
                    qmz1_all = qmz1_all + (Val(st12(2, 6)) - (Val(prov) + Val(rc2rem) / 2)) * Val(formq.MS6(6).Text) * Val(rc2rem)
                End If
            Next ix

            ' Concentrated moments from MS5(6) (value in column 1, flag in column 3) are
            ' subtracted on this side. The right overhang adds them, so the sign flips between the
            ' two ends.
            For ix = 1 To formq.MS5(6).Rows - 2
                formq.MS5(6).Row = ix
                formq.MS5(6).Col = 3
                If Val(formq.MS5(6).Text) = 0 Then
                    formq.MS5(6).Col = 1
                    qmz1_all = qmz1_all - Val(formq.MS5(6).Text)
                End If
                formq.MS5(6).Col = 3
                If Val(formq.MS5(6).Text) = 1 Then
                    formq.MS5(6).Col = 1
                    qmz1 = qmz1 - Val(formq.MS5(6).Text)
                    qmz1_all = qmz1_all - Val(formq.MS5(6).Text)
                End If
            Next ix

            ' With usv checked, qrtqsv is a uniform load of 2.75*st12(0,6)*st12(1,6). It adds
            ' qrtqsv*L²/2 to the total only, not to qmz1.
            If usv.Checked Then
                qrtqsv = 2.75 * Val(st12(0, 6)) * Val(st12(1, 6))
                qmz1_all = qmz1_all + qrtqsv * Val(st12(2, 6)) * Val(st12(2, 6)) / 2
            End If

            ' st13(k,6) terms for k = 0 and 1 are full uniform loads, q*L²/2. For k = 6 and 7,
            ' half the value is applied as a uniform load. For k = 2, 3, 4 and 5, the value is a
            ' triangular resultant q*L/2 at L/3 or 2L/3. With q = 4 and L = 3 these give 18, 9, 6
            ' and 12. Even k counts only in qmz1_all.
            qmz1_all = qmz1_all + Val(st13(0, 6)) * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading  
            qmz1_all = qmz1_all + Val(st13(6, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading 
            qmz1_all = qmz1_all + Val(st13(2, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 3 'Distributed loading  
            qmz1_all = qmz1_all + Val(st13(4, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) * 2 / 3 'Distributed loading 

            qmz1_all = qmz1_all + Val(st13(1, 6)) * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading  
            qmz1_all = qmz1_all + Val(st13(7, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading 
            qmz1_all = qmz1_all + Val(st13(3, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 3 'Distributed loading  
            qmz1_all = qmz1_all + Val(st13(5, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) * 2 / 3 'Distributed loading 

            ' The odd-index terms are added here as well, so qmz1 stays the flagged subset of
            ' qmz1_all.
            qmz1 = qmz1 + Val(st13(1, 6)) * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading  
            qmz1 = qmz1 + Val(st13(7, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 2 'Distributed loading 
            qmz1 = qmz1 + Val(st13(3, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) / 3 'Distributed loading  
            qmz1 = qmz1 + Val(st13(5, 6)) / 2 * Val(st12(2, 6)) * Val(st12(2, 6)) * 2 / 3 'Distributed loading 
        End If

        'second support
        If Check2(3).Checked = False And Val(st12(2, 12)) > 0 Then

            ' For the right overhang, the lever arm is the position value itself rather than L -
            ' position: a load of 5 at 0.5 gives 2.5.
            For ix = 1 To formq.MS1(12).Rows - 2
                formq.MS1(12).Row = ix
                formq.MS1(12).Col = 3
                If Val(formq.MS1(12).Text) = 0 Then
                    formq.MS1(12).Col = 2
                    prov = CStr(formq.MS1(12).Text)
                    formq.MS1(12).Col = 1
                    qmz2_all = qmz2_all + Val(prov) * Val(formq.MS1(12).Text)
                End If
                formq.MS1(12).Col = 3
                If Val(formq.MS1(12).Text) = 1 Then
                    formq.MS1(12).Col = 2
                    prov = CStr(formq.MS1(12).Text)
                    formq.MS1(12).Col = 1
                    qmz2 = qmz2 + Val(prov) * Val(formq.MS1(12).Text)
                    qmz2_all = qmz2_all + Val(prov) * Val(formq.MS1(12).Text)
                End If
            Next ix

            ' Blocks act at start + length/2, so start 1, length 1 and intensity 4 give 1.5*4*1 =
            ' 6.
            For ix = 1 To formq.MS6(12).Rows - 2
                formq.MS6(12).Row = ix
                formq.MS6(12).Col = 4
                If Val(formq.MS6(12).Text) = 0 Then
                    formq.MS6(12).Col = 2
                    prov = CStr(formq.MS6(12).Text)
                    formq.MS6(12).Col = 3
                    rc2rem = CStr(formq.MS6(12).Text)
                    formq.MS6(12).Col = 1
                    qmz2_all = qmz2_all + (Val(prov) + Val(rc2rem) / 2) * Val(formq.MS6(12).Text) * Val(rc2rem)
                Else
                    formq.MS6(12).Col = 2
                    prov = CStr(formq.MS6(12).Text)
                    formq.MS6(12).Col = 3
                    rc2rem = CStr(formq.MS6(12).Text)
                    formq.MS6(12).Col = 1
                    qmz2 = qmz2 + (Val(prov) + Val(rc2rem) / 2) * Val(formq.MS6(12).Text) * Val(rc2rem)
                    qmz2_all = qmz2_all + (Val(prov) + Val(rc2rem) / 2) * Val(formq.MS6(12).Text) * Val(rc2rem)
                End If
            Next ix

            ' Concentrated moments are added here, the opposite sign from the left overhang.
            For ix = 1 To formq.MS5(12).Rows - 2
                formq.MS5(12).Row = ix
                formq.MS5(12).Col = 3
                If Val(formq.MS5(12).Text) = 0 Then
                    formq.MS5(12).Col = 1
                    qmz2_all = qmz2_all + Val(formq.MS5(12).Text)
                End If
                formq.MS5(12).Col = 3
                If Val(formq.MS5(12).Text) = 1 Then
                    formq.MS5(12).Col = 1
                    qmz2 = qmz2 + Val(formq.MS5(12).Text)
                    qmz2_all = qmz2_all + Val(formq.MS5(12).Text)
                End If
            Next ix

            ' This is the same qrtqsv uniform-load term as on the left, built from the span-12
            ' section values.
            If usv.Checked Then
                qrtqsv = 2.75 * Val(st12(0, 12)) * Val(st12(1, 12))
                qmz2_all = qmz2_all + qrtqsv * Val(st12(2, 12)) * Val(st12(2, 12)) / 2
            End If

            ' This mirrors the left overhang, except that the L/3 and 2L/3 arms are swapped
            ' between st13 indices 2/4 and 3/5.
            qmz2_all = qmz2_all + Val(st13(0, 12)) * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading  
            qmz2_all = qmz2_all + Val(st13(6, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading 
            qmz2_all = qmz2_all + Val(st13(4, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 3 'Distributed loading  
            qmz2_all = qmz2_all + Val(st13(2, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) * 2 / 3 'Distributed loading 
            qmz2_all = qmz2_all + Val(st13(1, 12)) * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading  
            qmz2_all = qmz2_all + Val(st13(7, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading 
            qmz2_all = qmz2_all + Val(st13(5, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 3 'Distributed loading  
            qmz2_all = qmz2_all + Val(st13(3, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) * 2 / 3 'Distributed loading 

            ' Again, only the odd indices reach the flagged subset qmz2.
            qmz2 = qmz2 + Val(st13(1, 12)) * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading  
            qmz2 = qmz2 + Val(st13(7, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 2 'Distributed loading 
            qmz2 = qmz2 + Val(st13(5, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) / 3 'Distributed loading  
            qmz2 = qmz2 + Val(st13(3, 12)) / 2 * Val(st12(2, 12)) * Val(st12(2, 12)) * 2 / 3 'Distributed loading 
        End If

        ' Ch3 and Ch4 pick which part of each overhang moment is kept. Suppose flagged loads give
        ' 10 and unflagged loads give 4, so qmz1_all = 14. Both checked gives 14, Ch3 alone gives
        ' 4, Ch4 alone leaves 10, and neither gives 0.
        If Ch3.Checked = True And Ch4.Checked = True Then
            qmz1 = qmz1_all
            qmz2 = qmz2_all
        End If

        If Ch3.Checked = True And Ch4.Checked = False Then
            qmz1 = qmz1_all - qmz1
            qmz2 = qmz2_all - qmz2
        End If

        If Ch3.Checked = False And Ch4.Checked = False Then
            qmz1 = 0
            qmz2 = 0
        End If

        ' ipodp stays 1 while the overhangs and spans are processed and is reset to 0 at label 37.
        ipodp = 1 'Identificate 1.Second  epure 

        ' Both plot scales restart at 0, so the scale logic below sets them from this run unless
        ' rism, risqq or rkorr set them first.
        qsc1x = 0
        qsc1y = 0

        ' ijjdd is raised while Toolbar3 buttons are set from code and lowered afterwards; every
        ' block here that changes the buttons keeps this bracket. Only buttons 2 and 6 are checked
        ' for the overhangs.
        ijjdd = 1
        CType(Toolbar3.Items(1), ToolStripButton).Checked = False
        CType(Toolbar3.Items(2), ToolStripButton).Checked = False
        CType(Toolbar3.Items(4), ToolStripButton).Checked = False
        CType(Toolbar3.Items(5), ToolStripButton).Checked = False
        CType(Toolbar3.Items(6), ToolStripButton).Checked = False
        CType(Toolbar3.Items(2), ToolStripButton).Checked = True
        CType(Toolbar3.Items(6), ToolStripButton).Checked = True
        ijjdd = 0

        ' qmtrans_tm is parked in zapnr and zeroed for the overhang rism calls, then restored only
        ' if it was nonzero.
        zapnr = 0 : If qmtrans_tm <> 0 Then zapnr = qmtrans_tm : qmtrans_tm = 0
        ' Step 6 visits only the two overhangs, 6 and 12.
        For i = 6 To 12 Step 6
            itrpro1 = i
            If Check2(2).Checked = False And Val(st12(2, 6)) > 0 And i = 6 Then
                ' This saves iop7, forces it to 1 while the radio is checked from code, and writes
                ' 0 back only if it was 0 before. The same three lines recur at each radio change
                ' made from code.
                If iop7 = 1 Then im31 = 1 Else im31 = 0
                iop7 = 1 : If Option7(i).Enabled = True Then Option7(i).Checked = True
                If im31 = 0 Then iop7 = 0

                rism()
            End If
            If Check2(3).Checked = False And Val(st12(2, 12)) > 0 And i = 12 Then
                If iop7 = 1 Then im31 = 1 Else im31 = 0
                iop7 = 1 : If Option7(i).Enabled = True Then Option7(i).Checked = True
                If im31 = 0 Then iop7 = 0

                rism()
            End If
        Next i
        If zapnr <> 0 Then qmtrans_tm = zapnr : zapnr = 0

        '   Definition and variable distribution weight from distributed loads
        qpr = 0
        ' Only entries 1 to 3 are cleared here; all six are cleared again before back
        ' substitution.
        jmm(1) = 0 : jmm_(1) = 0
        jmm(2) = 0 : jmm_(2) = 0
        jmm(3) = 0 : jmm_(3) = 0

        ' jqjx(i) = st12(1,i)*st12(0,i)³/12; for example, 0.2 and 0.5 give about 0.00208. Each
        ' length in the system is scaled by jqjx(7)/jqjx(k), so span 7 is the reference and every
        ' span used needs a nonzero jqjx.
        For i = 6 To 12
            jqjx(i) = Val(st12(1, i)) * Val(st12(0, i)) ^ 3 / 12
        Next i

        ' qpr adds one unknown per enabled radio 8 to 11 and one per checked Check2 end. Radios 8
        ' and 9 enabled with Check2(2) checked gives 3.
        For i = 8 To 11
            If Option7(i).Enabled = True Then qpr = qpr + 1
        Next i
        If Check2(2).Checked = True Then qpr = qpr + 1
        If Check2(3).Checked = True Then qpr = qpr + 1

        ipodp = 1
        zapr = 0 : sf = 0
        zapr1 = 0 : sf1 = 0
        zapr2 = 0 : sf2 = 0
        zapr3 = 0 : sf3 = 0

        ' im3 stays 0 if no radio is both checked and enabled.
        For i = 6 To 12
            If Option7(i).Checked = True And Option7(i).Enabled = True Then im3 = i
        Next i

        ' kod becomes the first disabled index, or 12 whenever radio 11 is enabled. kod - 1 is
        ' then used as the last span in the end-row formulas.
        kod = 0
        For i = 6 To 12
            If Option7(i).Enabled = False Then
                If kod = 0 Then kod = i
                GoTo 320
            End If
            If i = 11 Then kod = 12
            If iop7 = 1 Then im31 = 1 Else im31 = 0
            iop7 = 1 : If Option7(i).Enabled = True Then Option7(i).Checked = True
            If im31 = 0 Then iop7 = 0

            ' The accumulators are reset before rism and risqq, so the values read after those
            ' calls belong to this span alone.
            jpri = 0 : qplm = 0
            jpri_all = 0 : qplm_all = 0

            jpri_m = 0 : qplm_m = 0
            jpri_all_m = 0 : qplm_all_m = 0

            itrpro1 = i
            ' The left overhang goes only through the drawing calls and reaches Next after risqq
            ' without adding equation terms. Reaching span 12 ends the loop at label 37.
            If i = 6 And (Val(st12(2, i)) = 0 Or Check2(2).Checked = True) Then GoTo 320
            If i = 12 And (Val(st12(2, i)) = 0 Or Check2(3).Checked = True) Then GoTo 37

            ijjdd = 1
            CType(Toolbar3.Items(1), ToolStripButton).Checked = False
            CType(Toolbar3.Items(2), ToolStripButton).Checked = False
            CType(Toolbar3.Items(4), ToolStripButton).Checked = False
            CType(Toolbar3.Items(5), ToolStripButton).Checked = False
            CType(Toolbar3.Items(6), ToolStripButton).Checked = False
            ijjdd = 0

            ' Overhangs always get buttons 2 and 6. Interior spans restore the user's snapshot
            ' when Combo6 is on index 0; otherwise they get buttons 1 and 4.
            If i = 6 Or i = 12 Then
                ijjdd = 1 : CType(Toolbar3.Items(2), ToolStripButton).Checked = True
                CType(Toolbar3.Items(6), ToolStripButton).Checked = True : ijjdd = 0
            Else
                ijjdd = 1
                If Combo6.SelectedIndex = 0 Then
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = CBool(p5s)
                    CType(Toolbar3.Items(2), ToolStripButton).Checked = CBool(p4s)
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = CBool(p3s)
                    CType(Toolbar3.Items(5), ToolStripButton).Checked = CBool(p2s)
                    CType(Toolbar3.Items(6), ToolStripButton).Checked = CBool(p1s)
                Else
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = True
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = True
                End If
                ijjdd = 0
            End If

            ' rism runs only for interior spans 7 to 11, with qmtrans_tm parked in the same way as
            ' for the overhangs.
            If qmtrans_tm <> 0 Then zapnr = qmtrans_tm : qmtrans_tm = 0
            If i > 6 And i < 12 Then rism()
            If zapnr <> 0 Then qmtrans_tm = zapnr : zapnr = 0

            risqq()
            If i = 6 Then GoTo 320
            If i = 12 Then GoTo 37

            'Signs integrals multiplayers
            If qplm <> 0 Then jpri = jpri / qplm
            If qplm_all <> 0 Then jpri_all = jpri_all / qplm_all

            If qplm_m <> 0 Then jpri_m = jpri_m / qplm_m
            If qplm_all_m <> 0 Then jpri_all_m = jpri_all_m / qplm_all_m

            '1.First main
            If Check2(2).Checked = True Then

                ' With Check2(2) checked, span i fills row i - 6. Column 7 takes the full-load
                ' terms and column 8 the subset. Each right side is -6 times (previous
                ' sf*zapr/Lprev + area*(L - position)/L), scaled to span 7. For the first span,
                ' area 12 at 2.5 with L = 4 gives -6*12*1.5/4 = -27.
                If Val(st12(2, 7)) <> 0 And i = 7 Then
                    jm(1, 7) = -6 * (qplm_all * (Val(st12(2, 7)) - jpri_all) / Val(st12(2, 7)))
                ElseIf Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(2, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 7)) + qplm_all * (Val(st12(2, 8)) - jpri_all) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(3, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_all * (Val(st12(2, 9)) - jpri_all) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(4, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_all * (Val(st12(2, 10)) - jpri_all) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(5, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_all * (Val(st12(2, 11)) - jpri_all) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

                ' This is the same pattern for the subset column, using sf and zapr for the
                ' previous span.
                If Val(st12(2, 7)) <> 0 And i = 7 Then
                    jm(1, 8) = -6 * (qplm * (Val(st12(2, 7)) - jpri) / Val(st12(2, 7)))
                ElseIf Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(2, 8) = -6 * (sf * zapr / Val(st12(2, 7)) + qplm * (Val(st12(2, 8)) - jpri) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(3, 8) = -6 * (sf * zapr / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm * (Val(st12(2, 9)) - jpri) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(4, 8) = -6 * (sf * zapr / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm * (Val(st12(2, 10)) - jpri) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(5, 8) = -6 * (sf * zapr / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm * (Val(st12(2, 11)) - jpri) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

            Else

                ' With Check2(2) unchecked, span 7 has no row of its own and span i fills row i -
                ' 7. Row 1 also gets the left overhang moment times L7: qmz1_all in column 7 and
                ' qmz1 in column 8.
                If Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(1, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 7)) + qplm_all * (Val(st12(2, 8)) - jpri_all) / Val(st12(2, 8)) * jqjx(7) / jqjx(8)) + qmz1_all * Val(st12(2, 7))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(2, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_all * (Val(st12(2, 9)) - jpri_all) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(3, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_all * (Val(st12(2, 10)) - jpri_all) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(4, 7) = -6 * (sf1 * zapr1 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_all * (Val(st12(2, 11)) - jpri_all) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

                If Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(1, 8) = -6 * (sf * zapr / Val(st12(2, 7)) + qplm * (Val(st12(2, 8)) - jpri) / Val(st12(2, 8)) * jqjx(7) / jqjx(8)) + qmz1 * Val(st12(2, 7))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(2, 8) = -6 * (sf * zapr / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm * (Val(st12(2, 9)) - jpri) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(3, 8) = -6 * (sf * zapr / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm * (Val(st12(2, 10)) - jpri) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(4, 8) = -6 * (sf * zapr / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm * (Val(st12(2, 11)) - jpri) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

            End If

            ' The _m accumulators are subtracted into the same rows, with sf3/zapr3 and sf2/zapr2
            ' as the previous-span terms. Each row therefore holds the combined effect of both
            ' accumulator sets.
            If Check2(2).Checked = True Then
                If Val(st12(2, 7)) <> 0 And i = 7 Then
                    jm(1, 7) = jm(1, 7) - 6 * (qplm_all_m * (Val(st12(2, 7)) - jpri_all_m) / Val(st12(2, 7)))
                ElseIf Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(2, 7) = jm(2, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 7)) + qplm_all_m * (Val(st12(2, 8)) - jpri_all_m) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(3, 7) = jm(3, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_all_m * (Val(st12(2, 9)) - jpri_all_m) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(4, 7) = jm(4, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_all_m * (Val(st12(2, 10)) - jpri_all_m) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(5, 7) = jm(5, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_all_m * (Val(st12(2, 11)) - jpri_all_m) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

                If Val(st12(2, 7)) <> 0 And i = 7 Then
                    jm(1, 8) = jm(1, 8) - 6 * (qplm_m * (Val(st12(2, 7)) - jpri_m) / Val(st12(2, 7)))
                ElseIf Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(2, 8) = jm(2, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 7)) + qplm_m * (Val(st12(2, 8)) - jpri_m) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(3, 8) = jm(3, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_m * (Val(st12(2, 9)) - jpri_m) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(4, 8) = jm(4, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_m * (Val(st12(2, 10)) - jpri_m) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(5, 8) = jm(5, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_m * (Val(st12(2, 11)) - jpri_m) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If
            Else
                If Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(1, 7) = jm(1, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 7)) + qplm_all_m * (Val(st12(2, 8)) - jpri_all_m) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(2, 7) = jm(2, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_all_m * (Val(st12(2, 9)) - jpri_all_m) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(3, 7) = jm(3, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_all_m * (Val(st12(2, 10)) - jpri_all_m) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(4, 7) = jm(4, 7) - 6 * (sf3 * zapr3 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_all_m * (Val(st12(2, 11)) - jpri_all_m) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If

                If Val(st12(2, 7)) <> 0 And Val(st12(2, 8)) <> 0 And i = 8 Then
                    jm(1, 8) = jm(1, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 7)) + qplm_m * (Val(st12(2, 8)) - jpri_m) / Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                ElseIf Val(st12(2, 8)) <> 0 And Val(st12(2, 9)) <> 0 And i = 9 Then
                    jm(2, 8) = jm(2, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 8)) * jqjx(7) / jqjx(8) + qplm_m * (Val(st12(2, 9)) - jpri_m) / Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                ElseIf Val(st12(2, 9)) <> 0 And Val(st12(2, 10)) <> 0 And i = 10 Then
                    jm(3, 8) = jm(3, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 9)) * jqjx(7) / jqjx(9) + qplm_m * (Val(st12(2, 10)) - jpri_m) / Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                ElseIf Val(st12(2, 10)) <> 0 And Val(st12(2, 11)) <> 0 And i = 11 Then
                    jm(4, 8) = jm(4, 8) - 6 * (sf2 * zapr2 / Val(st12(2, 10)) * jqjx(7) / jqjx(10) + qplm_m * (Val(st12(2, 11)) - jpri_m) / Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                End If
            End If

            ' This span's values become the previous-span terms for the next row; skipped spans
            ' never update them.
            zapr = jpri : sf = qplm
            zapr1 = jpri_all : sf1 = qplm_all
            zapr2 = jpri_m : sf2 = qplm_m
            zapr3 = jpri_all_m : sf3 = qplm_all_m

320:    Next i

37:     ipodp = 0

        '   Equations with three weight

        If Combo6.SelectedIndex = 0 Then GoTo 39  'Simple bem

        ' A fixed right end (Check2(3) checked) gives the last row, kod - 6 or kod - 7, only the
        ' last span's carry-over term. With spans 7 to 11 all enabled and both ends checked, kod =
        ' 12, qpr = 6, and this is row 6 with span 11.
        If Check2(2).Checked = True Then
            If Check2(3).Checked = True Then jm(kod - 6, 7) = -6 * (sf1 * zapr1 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
            If Check2(3).Checked = True Then jm(kod - 6, 8) = -6 * (sf * zapr / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
        Else
            If Check2(3).Checked = True Then jm(kod - 7, 7) = -6 * (sf1 * zapr1 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
            If Check2(3).Checked = True Then jm(kod - 7, 8) = -6 * (sf * zapr / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
        End If

        ' These are the _m carry-over terms for that same end row.
        If Check2(2).Checked = True Then
            If Check2(3).Checked = True Then jm(kod - 6, 7) = jm(kod - 6, 7) - 6 * (sf3 * zapr3 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
            If Check2(3).Checked = True Then jm(kod - 6, 8) = jm(kod - 6, 8) - 6 * (sf2 * zapr2 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
        Else
            If Check2(3).Checked = True Then jm(kod - 7, 7) = jm(kod - 7, 7) - 6 * (sf3 * zapr3 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
            If Check2(3).Checked = True Then jm(kod - 7, 8) = jm(kod - 7, 8) - 6 * (sf2 * zapr2 / Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1))
        End If

        ' The second cantilever moment goes into the last row. The row moves back by one when
        ' Check2(2) is unchecked.
        If Check2(3).Checked = False And Val(st12(2, 12)) > 0 Then
            ' With a right overhang, the last row is kod - 7 or kod - 8, and it gains qmz2_all
            ' (and qmz2) times the last span's scaled length. For example, kod = 12 with Check2(2)
            ' checked gives row 5, matching qpr = 5.
            If Check2(2).Checked = True Then
                jm(kod - 7, 7) = jm(kod - 7, 7) + qmz2_all * Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1)
                jm(kod - 7, 8) = jm(kod - 7, 8) + qmz2 * Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1)
            Else
                jm(kod - 8, 7) = jm(kod - 8, 7) + qmz2_all * Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1)
                jm(kod - 8, 8) = jm(kod - 8, 8) + qmz2 * Val(st12(2, kod - 1)) * jqjx(7) / jqjx(kod - 1)
            End If
        End If

        ' Each row holds the scaled left length, twice the sum of both adjacent scaled lengths
        ' (L*jqjx(7)/jqjx(k)) on the diagonal, and the scaled right length. When i equals qpr, the
        ' right neighbour is dropped.
        For i = 1 To qpr 'Change koeficients in first equations
            If Check2(2).Checked = True Then ' With first additional main support

                ' With Check2(2) checked, the left end acts as a span of zero length, so row 1 has
                ' 2*L7 on the diagonal and L7 beside it.
                If i = 1 And qpr > 1 Then
                    jm(i, 1) = 2 * Val(st12(2, 7))
                    jm(i, 2) = Val(st12(2, 7))
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 1 And qpr = 1 Then
                    jm(i, 1) = 2 * Val(st12(2, 7))
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 2 And qpr > 2 Then
                    jm(i, 1) = Val(st12(2, 7))
                    jm(i, 2) = 2 * (Val(st12(2, 7)) + Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                    jm(i, 3) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 2 And qpr = 2 Then
                    jm(i, 1) = Val(st12(2, 7))
                    jm(i, 2) = 2 * (Val(st12(2, 7)) + Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 3 And qpr > 3 Then
                    jm(i, 1) = 0
                    jm(i, 2) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 3) = 2 * (Val(st12(2, 8)) * jqjx(7) / jqjx(8) + Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                    jm(i, 4) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 3 And qpr = 3 Then
                    jm(i, 1) = 0
                    jm(i, 2) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 3) = 2 * (Val(st12(2, 8)) * jqjx(7) / jqjx(8) + Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 4 And qpr > 4 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 4) = 2 * (Val(st12(2, 9)) * jqjx(7) / jqjx(9) + Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                    jm(i, 5) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 6) = 0
                ElseIf i = 4 And qpr = 4 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 4) = 2 * (Val(st12(2, 9)) * jqjx(7) / jqjx(9) + Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 5 And qpr = 6 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 5) = 2 * (Val(st12(2, 10)) * jqjx(7) / jqjx(10) + Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                    jm(i, 6) = Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                ElseIf i = 5 And qpr = 5 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 5) = 2 * (Val(st12(2, 10)) * jqjx(7) / jqjx(10) + Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                    jm(i, 6) = 0
                ElseIf i = 6 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                    jm(i, 6) = 2 * Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                End If

            Else

                ' Without Check2(2), row 1 belongs to the support between spans 7 and 8.
                If i = 1 And qpr > 1 Then
                    jm(i, 1) = 2 * (Val(st12(2, 7)) + Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                    jm(i, 2) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 1 And qpr = 1 Then
                    jm(i, 1) = 2 * (Val(st12(2, 7)) + Val(st12(2, 8)) * jqjx(7) / jqjx(8))
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 2 And qpr > 2 Then
                    jm(i, 1) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 2) = 2 * (Val(st12(2, 8)) * jqjx(7) / jqjx(8) + Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                    jm(i, 3) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 2 And qpr = 2 Then
                    jm(i, 1) = Val(st12(2, 8)) * jqjx(7) / jqjx(8)
                    jm(i, 2) = 2 * (Val(st12(2, 8)) * jqjx(7) / jqjx(8) + Val(st12(2, 9)) * jqjx(7) / jqjx(9))
                    jm(i, 3) = 0
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 3 And qpr > 3 Then
                    jm(i, 1) = 0
                    jm(i, 2) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 3) = 2 * (Val(st12(2, 9)) * jqjx(7) / jqjx(9) + Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                    jm(i, 4) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 3 And qpr = 3 Then
                    jm(i, 1) = 0
                    jm(i, 2) = Val(st12(2, 9)) * jqjx(7) / jqjx(9)
                    jm(i, 3) = 2 * (Val(st12(2, 9)) * jqjx(7) / jqjx(9) + Val(st12(2, 10)) * jqjx(7) / jqjx(10))
                    jm(i, 4) = 0
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 4 And qpr > 4 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 4) = 2 * (Val(st12(2, 10)) * jqjx(7) / jqjx(10) + Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                    jm(i, 5) = Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                    jm(i, 6) = 0
                ElseIf i = 4 And qpr = 4 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = Val(st12(2, 10)) * jqjx(7) / jqjx(10)
                    jm(i, 4) = 2 * (Val(st12(2, 10)) * jqjx(7) / jqjx(10) + Val(st12(2, 11)) * jqjx(7) / jqjx(11))
                    jm(i, 5) = 0
                    jm(i, 6) = 0
                ElseIf i = 5 Then
                    jm(i, 1) = 0
                    jm(i, 2) = 0
                    jm(i, 3) = 0
                    jm(i, 4) = Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                    jm(i, 5) = 2 * Val(st12(2, 11)) * jqjx(7) / jqjx(11)
                    jm(i, 6) = 0
                End If

            End If
        Next i

        ' Forward elimination cancels each subdiagonal using the row above, updating the diagonal
        ' and both right-hand columns; the diagonals must be nonzero. Rows [4 1 | 10] and [1 4 |
        ' 10] give h = 1, a new diagonal of 4 - 1/4 = 3.75 and a new right side of 10 - 10/4 =
        ' 7.5.
        For i = 2 To qpr
            If i = 2 Then
                h = jm(2, 1)
                jm(2, 1) = 0
                jm(2, 2) = jm(2, 2) + h * -jm(1, 2) / jm(1, 1)
                jm(2, 7) = jm(2, 7) - h * jm(1, 7) / jm(1, 1)
                jm(2, 8) = jm(2, 8) - h * jm(1, 8) / jm(1, 1)
            End If

            If i = 3 Then
                h = jm(3, 2)
                jm(3, 2) = 0
                jm(3, 3) = jm(3, 3) + h * -jm(2, 3) / jm(2, 2)
                jm(3, 7) = jm(3, 7) - h * jm(2, 7) / jm(2, 2)
                jm(3, 8) = jm(3, 8) - h * jm(2, 8) / jm(2, 2)
            End If
            If i = 4 Then
                h = jm(4, 3)
                jm(4, 3) = 0
                jm(4, 4) = jm(4, 4) + h * -jm(3, 4) / jm(3, 3)
                jm(4, 7) = jm(4, 7) - h * jm(3, 7) / jm(3, 3)
                jm(4, 8) = jm(4, 8) - h * jm(3, 8) / jm(3, 3)
            End If
            If i = 5 Then
                h = jm(5, 4)
                jm(5, 4) = 0
                jm(5, 5) = jm(5, 5) + h * -jm(4, 5) / jm(4, 4)
                jm(5, 7) = jm(5, 7) - h * jm(4, 7) / jm(4, 4)
                jm(5, 8) = jm(5, 8) - h * jm(4, 8) / jm(4, 4)
            End If

            If i = 6 Then
                h = jm(6, 5)
                jm(6, 5) = 0
                jm(6, 6) = jm(6, 6) + h * -jm(5, 6) / jm(5, 5)
                jm(6, 7) = jm(6, 7) - h * jm(5, 7) / jm(5, 5)
                jm(6, 8) = jm(6, 8) - h * jm(5, 8) / jm(5, 5)
            End If
        Next i

        ' All six results are cleared, so unknowns beyond qpr read as zero.
        jmm(1) = 0 : jmm(2) = 0 : jmm(3) = 0
        jmm(4) = 0 : jmm(5) = 0 : jmm(6) = 0
        jmm_(1) = 0 : jmm_(2) = 0 : jmm_(3) = 0
        jmm_(4) = 0 : jmm_(5) = 0 : jmm_(6) = 0

        ' Only the i = qpr pass does anything: the last unknown is its right side over its
        ' diagonal, which is 7.5/3.75 = 2 in the example.
        For i = qpr To 1 Step -1
            If i = qpr And i = 6 Then jmm(6) = jm(6, 7) / jm(6, 6) : jmm_(6) = jm(6, 8) / jm(6, 6)
            If i = qpr And i = 5 Then jmm(5) = jm(5, 7) / jm(5, 5) : jmm_(5) = jm(5, 8) / jm(5, 5)
            If i = qpr And i = 4 Then jmm(4) = jm(4, 7) / jm(4, 4) : jmm_(4) = jm(4, 8) / jm(4, 4)
            If i = qpr And i = 3 Then jmm(3) = jm(3, 7) / jm(3, 3) : jmm_(3) = jm(3, 8) / jm(3, 3)
            If i = qpr And i = 2 Then jmm(2) = jm(2, 7) / jm(2, 2) : jmm_(2) = jm(2, 8) / jm(2, 2)
            If i = qpr And i = 1 Then jmm(1) = jm(1, 7) / jm(1, 1) : jmm_(1) = jm(1, 8) / jm(1, 1)
        Next i

        ' Back substitution then works upward: row 1 gives (10 - 1*2)/4 = 2. jmm holds the
        ' full-load moments and jmm_ the subset moments.
        For i = qpr - 1 To 1 Step -1
            If i = 5 Then jmm(5) = (jm(5, 7) - jm(5, 6) * jmm(6)) / jm(5, 5) : jmm_(5) = (jm(5, 8) - jm(5, 6) * jmm_(6)) / jm(5, 5)
            If i = 4 Then jmm(4) = (jm(4, 7) - jm(4, 5) * jmm(5)) / jm(4, 4) : jmm_(4) = (jm(4, 8) - jm(4, 5) * jmm_(5)) / jm(4, 4)
            If i = 3 Then jmm(3) = (jm(3, 7) - jm(3, 4) * jmm(4)) / jm(3, 3) : jmm_(3) = (jm(3, 8) - jm(3, 4) * jmm_(4)) / jm(3, 3)
            If i = 2 Then jmm(2) = (jm(2, 7) - jm(2, 3) * jmm(3)) / jm(2, 2) : jmm_(2) = (jm(2, 8) - jm(2, 3) * jmm_(3)) / jm(2, 2)
            If i = 1 Then jmm(1) = (jm(1, 7) - jm(1, 2) * jmm(2)) / jm(1, 1) : jmm_(1) = (jm(1, 8) - jm(1, 2) * jmm_(2)) / jm(1, 1)
        Next i
39:

        ' Simple beams (Combo6 index 0) arrive at label 39 without any equation solve. When iop7
        ' is 0, Graf4 and the images in p3 and p4 are cleared.
        If iop7 = 0 Then
            Graf4.Clear(Color.White)
            p3.Image = Nothing
            p3.BackgroundImageLayout = ImageLayout.None
            p3.BackgroundImage = Nothing
            p4.Image = Nothing

        End If

        ' The p4 scale is ((client height - 60)/2)/|moment|, so the largest moment fills half the
        ' plot less 30 pixels. mp1 and mp2 widen each overhang moment by qrmmaxi slot 1 when it is
        ' positive and slot 3 when it is negative.
        macsht1 = 0
        mmakM = 0

        mp1 = qmz1_all
        mp2 = qmz2_all

        opr = 0 : mmakMM = 0 : macsht5 = 0
        ' opr is the highest enabled span from 7 to 11, or 0 if none is enabled.
        For i = 7 To 11
            If Option7(i).Enabled = True Then opr = i
        Next i

        If qmz1_all > 0 And qrmmaxi(7, 1) <> 0 Then mp1 = qmz1_all + Abs(qrmmaxi(7, 1))
        If qmz1_all < 0 And qrmmaxi(7, 3) <> 0 Then mp1 = Abs(qmz1_all) + Abs(qrmmaxi(7, 3))

        If opr <> 0 Then
            If qmz2_all > 0 And qrmmaxi(opr, 1) <> 0 Then mp2 = qmz2_all + Abs(qrmmaxi(opr, 1))
            If qmz2_all < 0 And qrmmaxi(opr, 3) <> 0 Then mp2 = Abs(qmz2_all) + Abs(qrmmaxi(opr, 3))
        End If

        ' For example, a height of 460 gives 200, and mp1 = 50 gives 4 pixels per unit.
        If mp1 <> 0 Then mmakMM = ((p4.ClientRectangle.Height - 60) / 2) / Abs((mp1))
        If Check2(2).Checked = False And Val(st12(2, 6)) > 0 And qsc1x = 0 And mp1 <> 0 Then
            macsht1 = ((p4.ClientRectangle.Height - 60) / 2) / Abs((mp1))
        End If
        If mp2 <> 0 Then macsht5 = ((p4.ClientRectangle.Height - 60) / 2) / Abs((mp2))
        If Check2(3).Checked = False And Val(st12(2, 12)) > 0 And qsc1x = 0 And mp2 <> 0 Then
            mmakM = ((p4.ClientRectangle.Height - 60) / 2) / Abs((mp2))
        End If

        ' If qsc1x is still 0, it takes the smaller of the two overhang scales so both fit: 4 and
        ' 2.5 give 2.5.
        If qsc1x = 0 Then
            If macsht1 <> 0 Then qsc1x = macsht1
            If mmakM <> 0 And qsc1x = 0 Then qsc1x = mmakM
            If macsht1 <> 0 And mmakM <> 0 And macsht1 > mmakM Then qsc1x = mmakM
        End If

        ' The result is then capped by mmakMM and macsht5, but only for an overhang that exists.
        If Check2(2).Checked = False And Val(st12(2, 6)) > 0 And mmakMM <> 0 And mmakMM < qsc1x Then qsc1x = mmakMM
        If Check2(3).Checked = False And Val(st12(2, 12)) > 0 And macsht5 <> 0 And macsht5 < qsc1x Then qsc1x = macsht5

        ' q collects the largest |qmsle - qmspr|/L over the drawn spans, after rkorr has set those
        ' two values for the span; irisq is 2 during this pass.
        q = 0 : irisq = 2

        For i = 6 To 12
            itrpro = i
            If i = 6 And (Val(st12(2, i)) = 0 Or Check2(2).Checked = True) Then GoTo 101
            If i = 12 And (Val(st12(2, i)) = 0 Or Check2(3).Checked = True) Then GoTo 51
            If Option7(i).Enabled = False Then GoTo 51
            rkorr()
            ' For span 7 of a simple beam with no right fixing and button 2 on, the far value is
            ' taken as -qmspr/2, so the difference is 1.5*|qmspr|.
            If Combo6.SelectedIndex = 0 And qmspr <> 0 And Check2(3).Checked = False And itrpro = 7 And _Toolbar3_Button2.Checked = True Then
                q1 = Abs(qmspr - (-qmspr / 2)) / Val(st12(2, i))

                If q1 > q Then q = q1
            Else
                q1 = Abs(qmsle - qmspr) / Val(st12(2, i))
                If q1 > q Then q = q1
            End If
101:
51:     Next i

        ' If qsc1y already holds a scale, the range it covered is added to q first. With a half
        ' height of 200 and qsc1y = 4 (a range of 50), q = 30 gives a range of 80 and qsc1y = 2.5.
        If q <> 0 And qsc1y <> 0 Then
            q = ((p3.ClientRectangle.Height - 60) / 2) / qsc1y + q
            qsc1y = ((p3.ClientRectangle.Height - 60) / 2) / q
        End If

        If q <> 0 And qsc1y = 0 Then
            qsc1y = ((p3.ClientRectangle.Height - 60) / 2) / q
        End If

2:
        ' Label 2 is the imntop = 1 entry. When imntop is 0, the maxima tables are cleared again
        ' before the drawing pass.
        If imntop = 0 Then
            For i = 6 To 12
                For j = 1 To 20
                    qrmaxi(i, j) = 0
                Next j
            Next i
            For i = 6 To 12
                For j = 1 To 6
                    qrmmaxi(i, j) = 0
                Next j
            Next i
        End If

        ' In the drawing pass, imntop = 1 handles only the span in im3res, and a nonzero iop9
        ' limits the pass to that one span.
        For i = 6 To 12
            im31 = 0

            If imntop = 1 And i <> im3res Then GoTo 45
            If iop9 <> 0 And iop9 <> i Then GoTo 45

            If iop7 = 1 Then im31 = 1
            iop7 = 1 : If Option7(i).Enabled = True Then Option7(i).Checked = True
            If im31 = 0 Then iop7 = 0

            itrpro = i

            If i = 6 And (Val(st12(2, i)) = 0 Or Check2(2).Checked = True) Then GoTo 45
            If i = 12 And (Val(st12(2, i)) = 0 Or Check2(3).Checked = True) Then GoTo 45
            If Option7(i).Enabled = False Then GoTo 45

            ijjdd = 1
            CType(Toolbar3.Items(1), ToolStripButton).Checked = False
            CType(Toolbar3.Items(2), ToolStripButton).Checked = False
            CType(Toolbar3.Items(4), ToolStripButton).Checked = False
            CType(Toolbar3.Items(5), ToolStripButton).Checked = False
            CType(Toolbar3.Items(6), ToolStripButton).Checked = False
            ijjdd = 0

            If i = 6 Or i = 12 Then
                ijjdd = 1 : CType(Toolbar3.Items(2), ToolStripButton).Checked = True
                CType(Toolbar3.Items(6), ToolStripButton).Checked = True : ijjdd = 0
            Else
                ijjdd = 1
                If Combo6.SelectedIndex = 0 Then
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = CBool(p5s)
                    CType(Toolbar3.Items(2), ToolStripButton).Checked = CBool(p4s)
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = CBool(p3s)
                    CType(Toolbar3.Items(5), ToolStripButton).Checked = CBool(p2s)
                    CType(Toolbar3.Items(6), ToolStripButton).Checked = CBool(p1s)
                Else
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = True
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = True
                End If
                ijjdd = 0
            End If

            ' And binds tighter than Or. With iqtrans = 0, both rism and risqq run. With iqtrans =
            ' 1, tmrtmr = 1 runs only rism, while tmrtmr 0 or 2 runs only risqq.
            If iqtrans = 1 And tmrtmr = 1 Or iqtrans = 0 Then rism()
            If iqtrans = 1 And tmrtmr = 2 Or iqtrans = 1 And tmrtmr = 0 Or iqtrans = 0 Then risqq()
45:     Next i

        ' The user's toolbar snapshot is restored on every path, including imntop = 1, which exits
        ' right after.
        itrpro = 0 : ijjdd = 1
        CType(Toolbar3.Items(1), ToolStripButton).Checked = CBool(p5s)
        CType(Toolbar3.Items(2), ToolStripButton).Checked = CBool(p4s)
        CType(Toolbar3.Items(4), ToolStripButton).Checked = CBool(p3s)
        CType(Toolbar3.Items(5), ToolStripButton).Checked = CBool(p2s)
        CType(Toolbar3.Items(6), ToolStripButton).Checked = CBool(p1s)
        ijjdd = 0
        If imntop = 1 Then GoTo 43

        ' This re-checks the radio remembered in im3. Toolbar3 is shown again only for simple
        ' beams.
        Option7(im3).Checked = True
        If Combo6.SelectedIndex = 0 Then Toolbar3.Visible = True

        ' The radios become visible again (for imntop = 0), and the one checked on entry is
        ' re-selected under the usual iop7 bracket.
        For i = 6 To 12
            If imntop = 0 Then Option7(i).Visible = True

            If iop7 = 1 Then im31 = 1 Else im31 = 0
            iop7 = 1 : If im3res = i Then Option7(i).Checked = True
            If im31 = 0 Then iop7 = 0
        Next i

        If Combo6.SelectedIndex - 10 > -9 And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) And (kcom > 6 And Command() <> "" Or Command() = "") Then GoTo 999

        ' This brings back the result grid that was visible on entry. If MSres is 0, all four
        ' grids stay hidden.
        If MSres = 1 Then MS1.Visible = True
        If MSres = 4 Then MS4.Visible = True
        If MSres = 5 Then MS5.Visible = True
        If MSres = 6 Then MS6.Visible = True

43:
    End Sub
End Class
End Namespace
