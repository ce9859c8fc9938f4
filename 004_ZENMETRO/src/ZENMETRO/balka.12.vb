' Draws a preview of a beam cross-section on Graf1 and shows it through the P1 picture box by
' assigning img1 to P1.Image. It draws the outline first: a plain rectangle when _Toolbar4_Button1
' is checked, otherwise a composite shape built from jb, jb_, jh0 and jh1. It then adds optional
' qrx strips, the lower bar row (qrkn circles of diameter qrdn), the stirrup legs, and the upper
' bar row (qrkv circles of diameter qrdv). All geometry is kept in section units and multiplied by
' one scale, Dili, with offsets measured from the centre of P1; the sign variable demo decides
' which edge each row is drawn against. Along the way it shows warning boxes for cover thickness
' and transverse bar counts, and it rewrites shared fields such as qrx, qrkp and the pen1
' settings.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from form controls and class fields. Each call
    ''' clears Graf1 before drawing, but the two early exits return before that clear, so the
    ''' previous picture stays.
    ''' </summary>
    Private Sub ris()
        ' The font and brush are created on every call and disposed on every exit path (both guard
        ' exits, the dimension-label exit and the end), so any new Exit Sub must dispose them as
        ' well.
        Dim dalbawnKKK As New Font("Arial", 9)
        Dim ob As New SolidBrush(Color.FromArgb(255, 0, 0))
        Dim demo9, demo, ipoz As Short
        ' fi9ol and ok become the section height and width after the metre values are multiplied
        ' by 100. Dili is the pixel scale, VisPriK and Pog are the lower and upper bar pitches,
        ' and Zz and Hig are the edge distances of the lower and upper rows.
        Dim fi9ol, ok, hs, B, Dili, Cig, a, VisPriK, Pog, Zz, Hig As Double
        Dim ppp As String
        Dim psfeft As Short

        psfeft = CShort(P1.ClientRectangle.Height)
        demo9 = 0

        ' And binds tighter than Or here, so qrx is kept only when rszo is checked and at least
        ' one of qrkv or qrkn is not positive; otherwise qrx is zeroed and no strip is drawn
        ' later.
        If rszo.Checked = False Or qrkv > 0 And qrkn > 0 Then qrx = 0
        ' The colours are compared as OLE integers, so any background that maps to the same value
        ' as Color.Red stops the drawing before anything is cleared.
        If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = System.Drawing.ColorTranslator.ToOle(Color.Red) Then dalbawnKKK.Dispose() : ob.Dispose() : Exit Sub
        If kchzs = 1 Then dalbawnKKK.Dispose() : ob.Dispose() : Exit Sub
        ' demo = 1 draws the lower row against the bottom edge and the upper row against the top;
        ' later code may flip it to -1, which mirrors both rows vertically.
        demo = 1
        ' Fill colour for the section body; it is changed again before the strips and the bars are
        ' drawn.
        ob.Color = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        pen1.Color = Color.Black
        pen1.Width = 2
        ' Horizontal spacing between adjacent bar centres of the lower (VisPriK) and upper (Pog)
        ' rows, divided by 10 so it is in the same units as the section sizes.
        VisPriK = qrshn1 / 10
        Pog = qrshv1 / 10

        Image1.Visible = False
        Option4.Visible = False
        Option5.Visible = False
        Option6.Visible = False
        ' Clears the whole drawing surface before the outline is drawn, so nothing from the
        ' previous call remains.
        Graf1.Clear(P1.BackColor)
        Text7(40).Visible = False
        sys9 = sys8

        ' Both distances are used as the distance from an edge to a bar centre: bars are placed Zz
        ' or Hig in from the edge, and the cover checks subtract half a diameter from them.
        Zz = Val(Text1(20).Text)
        Hig = Val(Text1(25).Text)
        a = 0
        B = 0
        ' Rectangular section: height and width come from Text1(0) and Text1(1).
        If _Toolbar4_Button1.Checked = True Then '169 сечение
            fi9ol = Val(Text1(0).Text) * 100
            ok = Val(Text1(1).Text) * 100
            ' The scale is the smaller of the horizontal and vertical fits, with 15 px left on
            ' each side. Example: P1 is 630x430 and the section is 0.30 m x 0.50 m, so ok = 30 and
            ' fi9ol = 50; Dili = 600/30 = 20 and Cig = 400/50 = 8, so Dili becomes 8.
            Dili = (P1.Width - 30) / ok
            Cig = (P1.Height - 30) / fi9ol
            If Cig < Dili Then
                Dili = Cig
            End If
            With Graf1
                ' The rectangle is centred in P1. Continuing the example, x = 315 - 120 = 195 and
                ' y = 215 - 200 = 15, giving a 240x400 px box.
                .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(fi9ol * Dili))
                .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(fi9ol * Dili))
                ' When kot = 2, only the outline and two size labels at fixed pixel offsets are
                ' drawn, and the method returns without drawing any reinforcement or showing any
                ' warnings.
                If kot = 2 Then
                    .DrawString(VB6.Format(Val(Text1(1).Text), "0.00") + "м", dalbawnKKK, Brushes.Black, CInt(P1.Width / 2 - 250), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 50))
                    .DrawString(VB6.Format(Val(Text1(0).Text), "0.00") + "м", dalbawnKKK, Brushes.Black, CInt(P1.Width / 2 - ok * Dili / 2 + 50), CInt(P1.Height / 2 - 100))
                    P1.Image = img1
                    dalbawnKKK.Dispose()
                    ob.Dispose()
                    Exit Sub
                End If
            End With


        Else ' тавр
            ' Composite outline: the overall box is still ok wide, but the scale uses the wider of
            ' jb and jb_.
            fi9ol = Val(Text1(0).Text) * 100
            ok = Val(Text1(1).Text) * 100

            ' hs is the larger of jb and jb_, so the widest part sets the horizontal fit.
            hs = jb
            If jb_ > jb Then hs = jb_

            ' a is the width of the part drawn at the bottom and B the width of the part drawn at
            ' the top in the Button2 layout; Button3 and Button4 each use one of them.
            a = jb
            B = jb_

            Dili = (P1.Width - 30) / hs
            Cig = (P1.Height - 30) / fi9ol
            If Cig < Dili Then
                Dili = Cig
            End If


            With Graf1
                .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(fi9ol * Dili))
                .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(fi9ol * Dili))

                ' Button2 draws a bottom part jh1 high and a top part that fills the height left
                ' after jh1 and jh0 are taken out.
                If _Toolbar4_Button2.Checked = True Then
                    .FillRectangle(ob, CInt(P1.Width / 2 - a * Dili / 2), CInt(P1.Height / 2 + (fi9ol / 2 - jh1) * Dili), CInt(a * Dili), CInt(jh1 * Dili))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - a * Dili / 2), CInt(P1.Height / 2 + (fi9ol / 2 - jh1) * Dili), CInt(a * Dili), CInt(jh1 * Dili))
                    .FillRectangle(ob, CInt(P1.Width / 2 - B * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(B * Dili), CInt((fi9ol - jh1 - jh0) * Dili))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - B * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(B * Dili), CInt((fi9ol - jh1 - jh0) * Dili))
                    ' The pen is set to the fill colour, then the interior inset 35 px from the
                    ' outer box is repainted, so inside that inset only the fill shows. The pen is
                    ' set back to black afterwards.
                    pen1.Color = ColorTranslator.FromOle(&HC0FFFF)
                    .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    pen1.Color = Color.Black
                End If
                ' Button3 draws one part B wide whose top sits jh0 above the bottom edge of the
                ' overall box, then repaints the same 35 px inset.
                If _Toolbar4_Button3.Checked() Then
                    .FillRectangle(ob, CInt(P1.Width / 2 - B * Dili / 2), CInt(P1.Height / 2 - (fi9ol / 2 - (fi9ol - jh0)) * Dili), CInt(B * Dili), CInt((fi9ol - jh0) * Dili))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - B * Dili / 2), CInt(P1.Height / 2 - (fi9ol / 2 - (fi9ol - jh0)) * Dili), CInt(B * Dili), CInt((fi9ol - jh0) * Dili))
                    pen1.Color = ColorTranslator.FromOle(&HC0FFFF)
                    .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    pen1.Color = Color.Black
                End If
                ' Button4 draws one part a wide that starts jh0 below the top edge and runs down
                ' to the bottom edge, then repaints the same inset.
                If _Toolbar4_Button4.Checked() Then
                    .FillRectangle(ob, CInt(P1.Width / 2 - a * Dili / 2), CInt(P1.Height / 2 + (fi9ol / 2 - (fi9ol - jh0)) * Dili), CInt(a * Dili), CInt((fi9ol - jh0) * Dili))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - a * Dili / 2), CInt(P1.Height / 2 + (fi9ol / 2 - (fi9ol - jh0)) * Dili), CInt(a * Dili), CInt((fi9ol - jh0) * Dili))
                    pen1.Color = ColorTranslator.FromOle(&HC0FFFF)
                    .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2 + 35), CInt(P1.Height / 2 - fi9ol * Dili / 2 + 35), CInt(ok * Dili - 70), CInt(fi9ol * Dili - 70))
                    pen1.Color = Color.Black
                End If
                ' Composite outlines always clear qrx, so the strip code below draws nothing for
                ' them.
                qrx = 0
            End With
        End If ' тавр

        ' With no bars in either row, the outline alone is shown.
        If qrkv = 0 And qrkn = 0 Then
            P1.Image = img1
        Else

            ' Operator precedence groups this as ktipr = 1 Or ktipr = 2 Or (kfw = 9960 And ktr = 0
            ' And (krs is 3 or 4, or krs is 1 or 2 with bars in both rows)).
            If ktipr = 1 Or ktipr = 2 Or kfw = 9960 And ktr = 0 And (krs = 3 Or krs = 4 Or (krs = 1 Or krs = 2) And qrkv > 0 And qrkn > 0) Then ' продольная арматура сверху
                ' Setting demo to -1 mirrors all later row positions, so the lower-row formulas
                ' place bars near the top edge and the upper-row formulas near the bottom.
                demo = -1
                pen1.Width = 2
                ob.Color = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
                ' rect1 is a strip qrx high along the top edge and rect2 a strip of the same
                ' height along the bottom edge, both as wide as the section.
                Dim rect1 As Rectangle = New _
                    Rectangle(CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), _
                    CInt(ok * Dili), CInt(qrx * Dili))
                Dim rect2 As Rectangle = New _
                    Rectangle(CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 + fi9ol * Dili / 2 - qrx * Dili), _
                    CInt(ok * Dili), CInt(qrx * Dili))
                If demo = 1 Then
                    ' A strip is drawn only when qrx lies strictly between 0 and the section
                    ' height.
                    If qrx > 0 And qrx < fi9ol Then
                        Graf1.FillRectangle(ob, rect1)
                        Graf1.DrawRectangle(pen1, rect1)
                    End If
                Else 'снизу
                    If qrx > 0 And qrx < fi9ol Then
                        Graf1.FillRectangle(ob, rect2)
                        Graf1.DrawRectangle(pen1, rect2)
                    End If
                End If
                ' For ktipr = 2 the orientation returns to normal after the strip, so the bars
                ' themselves are not mirrored.
                If ktipr = 2 Then demo = 1
            Else
                ' In every other case the strip is drawn along the top edge and demo stays 1.
                pen1.Width = 2
                ob.Color = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
                If qrx > 0 And qrx < fi9ol Then
                    With Graf1
                        .FillRectangle(ob, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(qrx * Dili))
                        .DrawRectangle(pen1, CInt(P1.Width / 2 - ok * Dili / 2), CInt(P1.Height / 2 - fi9ol * Dili / 2), CInt(ok * Dili), CInt(qrx * Dili))
                    End With
                End If
            End If

            ' Bars are filled black and outlined with a 1 px pen unless a blue case below changes
            ' the colours.
            ob.Color = System.Drawing.Color.Black
            pen1.Width = 1

            ' Warns when the transverse bar count qrkp is higher than the bars in one row with rsh
            ' checked, or more than twice that count with rgh checked. Both warnings apply only
            ' when kst3 is positive and dfr is checked.
            If ((qrkp > qrkn And qrkn > 0) Or _
            (qrkp > qrkv And qrkv > 0)) And _
            rsh.Checked = True And Val(kst3.Text) > 0 And dfr.Checked = True Then MsgBox("Внимание! Количество заданных поперечных стержней превысило количество продольных стержней в одном ряду!", MsgBoxStyle.Critical, "Сварные хомуты")
            If ((qrkp > qrkn * 2 And qrkn > 0) Or (qrkp > qrkv * 2 And qrkv > 0)) And _
                  rgh.Checked = True And Val(kst3.Text) > 0 And dfr.Checked = True Then MsgBox("Внимание! Количество заданных поперечных стержней превысило количество продольных стержней в одном ряду более чем в два раза!", MsgBoxStyle.Critical, "Гнутые хомуты")

            '******************  нижняя арматура ****************
            If qrkn = 0 Then GoTo met_v
            ' With hdurr checked, the cover checks for this row are skipped and drawing starts at
            ' met_nr.
            If hdurr.Checked = True Then GoTo met_nr
            ' The row's edge distance and the word used in the message (lower or upper) follow
            ' demo, so the check applies to whichever edge the row is drawn against.
            If demo = 1 Then
                ppp = "нижней"
                Zz = Val(Text1(20).Text)
            Else
                Zz = Val(Text1(25).Text)
                ppp = "верхней"
            End If
            ' The check subtracts half the diameter, truncated to one decimal, from the edge
            ' distance. Example: qrdn = 1.6 and Zz = 2.5 give 2.5 - 0.8 = 1.7; this is not below
            ' 1.6, so the diameter warning stays silent, but with rt1(0) checked 1.7 < 1.99 and
            ' the 2 cm warning appears.
            If kpod = 0 And ktra = 0 Then
                If iogne <> 3 Then
                    If Zz - Int(qrdn * 10) / 10 / 2 < Int(qrdn * 10) / 10 Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры меньше диаметра стержня ! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 1.99 And rt1(0).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 2.49 And rt1(1).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2.5см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 2.99 And rt1(2).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 3см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 3.99 And rt1(3).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 4см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                End If
            End If
            ' When ktra = 1 the same checks run against their own thresholds and cite a different
            ' clause; iogne = 3 suppresses both sets.
            If kpod = 0 And ktra = 1 Then
                If iogne <> 3 Then
                    If Zz - Int(qrdn * 10) / 10 / 2 < Int(qrdn * 10) / 10 Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры меньше диаметра стержня ! (требования п.Л.5.3 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 2.49 And rt1(0).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2см! (требования п.Л.5.3 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 2.49 And rt1(1).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2.5см! (требования п.Л.5.3 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 3.49 And rt1(2).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 3см! (требования п.Л.5.3 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                    If Zz - Int(qrdn * 10) / 10 / 2 < 3.49 And rt1(3).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 4см! (требования п.Л.5.3 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                End If
            End If
met_nr:
            ' A single bar sits on the centre line.
            If qrkn = 1 Then

                ' When ktra is not 0, both pen and fill become blue; the fill stays blue for later
                ' bars because only the pen is set back to black.
                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                Graf1.FillEllipse(ob, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                pen1.Color = Color.Black

                ' Stirrup legs are drawn only if both rows have the same count or krzv = 1, some
                ' transverse bars are set, and ivn = 0.
                If (qrkn = qrkv Or krzv = 1) And qrkp > 0 And ivn = 0 Then
                    If qrkp = 1 Then
                        ' A vertical leg along the bar's left side, running from the lower row
                        ' level to the upper row level.
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                    End If
                    If qrkp >= 2 Then
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                    End If
                    If qrkp >= 2 Then
                        ' With two or more transverse bars, a second leg runs along the right
                        ' side.
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 + qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 + qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                    End If
                End If
            End If

            ' Clamps the shared field qrkp to at most qrkn for rsh, or 2*qrkn otherwise. Example:
            ' qrkn = 3 and qrkp = 8 give 3 or 6, and the clamped value persists after this call.
            If rsh.Checked = True Then
                If qrkp > qrkn And qrkn > 0 Then qrkp = qrkn
            Else
                If qrkp > qrkn * 2 And qrkn > 0 Then qrkp = qrkn * 2
            End If
            ' From here on, ok no longer holds the width; it is the remaining number of stirrup
            ' legs, and each leg drawn subtracts one.
            ok = qrkp
            ' Outside the rectangular section no legs are drawn; Text7(40) is shown instead
            ' whenever transverse bars are set.
            If _Toolbar4_Button1.Checked = False Then ' 169
                ok = 0
                If qrkp > 0 Then Text7(40).Visible = True
            End If
            ' Unequal edge distances for the two rows also cancel the legs and show Text7(40).
            If Val(Text1(20).Text) <> Val(Text1(25).Text) Then
                ok = 0
                If qrkp > 0 Then Text7(40).Visible = True
            End If

            ' An odd count above one puts one bar on the centre line and pairs the rest
            ' symmetrically around it.
            If qrkn > 1 And qrkn / 2 <> Int(qrkn / 2) Then

                'sechenie nechetnoe   snizu
                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                Graf1.FillEllipse(ob, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                pen1.Color = Color.Black

                If ((qrkn = qrkv Or krzv = 1) And qrkp > 0 And ivn = 0) Then
                    ' And binds before Or: one centre leg is drawn when rgh is checked and qrkp =
                    ' 2n - 1, or when rsh is checked and qrkp = n. Example: n = 3, rgh, qrkp = 5
                    ' draws one leg and leaves ok = 4.
                    If qrkp = qrkn * 2 - 1 And rgh.Checked = True Or qrkp = qrkn And rsh.Checked = True Then
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                        ok = ok - 1
                    End If
                    ' qrkp is already clamped to at most 2n for rgh, so this applies only when
                    ' qrkp equals 2n, and it uses two legs on the centre bar.
                    If qrkp >= qrkn * 2 And rgh.Checked = True Then
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 + qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo), CInt(P1.Width / 2 + qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili * demo))
                        ok = ok - 2
                    End If
                End If

                ' Pair ipoz sits ipoz pitches from the centre. Example: qrkn = 5 and qrshn1 = 50
                ' give VisPriK = 5, so bars are at ±5 and ±10 units, or ±40 and ±80 px with Dili =
                ' 8.
                For ipoz = 1 To (qrkn - 1) / 2
                    If ktra = 0 Then
                        pen1.Color = Color.Black
                    Else
                        pen1.Color = Color.Blue
                        ob.Color = Color.Blue
                    End If
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo - qrdn / 2 * Dili), CInt(qrdn * Dili), CInt(qrdn * Dili))
                    pen1.Color = Color.Black
                Next

                ' The first pass goes from the outermost pair inward, putting legs on the outer
                ' side of each bar until the budget ok reaches 0.
                If ((qrkn = qrkv Or (krzv = 1)) And ok > 0 And ivn = 0) Then
                    'hom
                    For ipoz = (qrkn - 1) / 2 To 1 Step -1
                        ' The leg runs from the lower bar at pitch VisPriK to the matching upper
                        ' position at pitch Pog, so it slants when the two pitches differ. Both
                        ' ends are offset half a diameter, signed by demo.
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - VisPriK * ipoz * Dili - qrdn / 2 * Dili), _
                        CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 - Pog * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                        ok = ok - 1
                        If ok = 0 Then Exit For
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 + VisPriK * ipoz * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 + Pog * ipoz * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                        ' For the outermost pair with rgh checked, a closed rectangle is drawn
                        ' from the top of the upper bar to the bottom of the lower bar, spanning
                        ' both bars.
                        If ipoz = (qrkn - 1) / 2 And rgh.Checked = True Then
                            demo9 = 1
                            If demo = 1 Then
                                Graf1.DrawRectangle(pen1, CInt(P1.Width / 2 - VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), CInt(VisPriK * ipoz * Dili + qrdn / 2 * Dili) * 2, CInt((fi9ol / 2 - Hig) * Dili + qrdv / 2 * Dili + (fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili))
                            End If
                            If demo = -1 Then
                                Graf1.DrawRectangle(pen1, CInt(P1.Width / 2 - VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Zz) * Dili - qrdn / 2 * Dili), CInt(VisPriK * ipoz * Dili + qrdn / 2 * Dili + Pog * ipoz * Dili + qrdn / 2 * Dili), CInt((fi9ol / 2 - Hig) * Dili + qrdv / 2 * Dili + (fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili))
                            End If
                            sys9 = sys8
                            demo9 = 0
                        End If
                        ok = ok - 1
                        If ok = 0 Then Exit For
                    Next
                End If

                ' If legs remain, the second pass goes from the centre outward and puts legs on
                ' the inner side of each bar.
                If ((qrkn = qrkv Or (krzv = 1)) And ok > 0 And ivn = 0) Then
                    'hom
                    For ipoz = 1 To (qrkn - 1) / 2
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 - VisPriK * ipoz * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 - Pog * ipoz * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                        ok = ok - 1
                        If ok = 0 Then Exit For
                        Graf1.DrawLine(pen1, CInt(P1.Width / 2 + VisPriK * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 + Pog * ipoz * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                        ok = ok - 1
                        If ok = 0 Then Exit For
                    Next
                End If
            End If
            ' An even count has no centre bar: pair ipoz sits at ±(VisPriK/2 + VisPriK*(ipoz-1)).
            ' Example: qrkn = 4 and VisPriK = 5 give ±2.5 and ±7.5, so neighbours are still 5
            ' apart.
            If qrkn > 1 And qrkn / 2 = Int(qrkn / 2) Then
                'snizu
                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                For ipoz = 1 To qrkn / 2
                    ' The centre and half the diameter are rounded to integers separately, so an
                    ' even-row circle can be one pixel off compared with the odd-row formulas.
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili) - CInt(qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo) - CInt(qrdn / 2 * Dili), _
                              CInt(qrdn * Dili), CInt(qrdn * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili) - CInt(qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo) - CInt(qrdn / 2 * Dili), _
                        CInt(qrdn * Dili), CInt(qrdn * Dili))

                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili) - CInt(qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo) - CInt(qrdn / 2 * Dili), _
                                  CInt(qrdn * Dili), CInt(qrdn * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili) - CInt(qrdn / 2 * Dili), CInt(P1.Height / 2 + (fi9ol / 2 - Zz) * Dili * demo) - CInt(qrdn / 2 * Dili), _
                        CInt(qrdn * Dili), CInt(qrdn * Dili))

                Next
                pen1.Color = Color.Black
            End If

            ' This leg pass and the one that follows check only the leg conditions, not parity, so
            ' an odd row that still has legs left reaches them too.
            If ((qrkn = qrkv Or (krzv = 1)) And ok > 0 And ivn = 0) _
                Then
                For ipoz = qrkn / 2 To 1 Step -1
                    Graf1.DrawLine(pen1, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                    ok = ok - 1
                    If ok = 0 Then Exit For

                    Graf1.DrawLine(pen1, CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))

                    ' The outermost even pair with rgh checked also gets a closed rectangle around
                    ' both rows, with the width doubled from the left bar's outer edge.
                    If ipoz = qrkn / 2 And rgh.Checked = True Then
                        demo9 = 1
                        If demo = 1 Then
                            Graf1.DrawRectangle(pen1, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                                CInt((VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili) * 2, _
                                CInt((fi9ol / 2 - Hig) * Dili + qrdv / 2 * Dili + (fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili))
                        End If
                        If demo = -1 Then
                            Graf1.DrawRectangle(pen1, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - (fi9ol / 2 - Zz) * Dili - qrdn / 2 * Dili), _
                                CInt((VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili) * 2, _
                                CInt((fi9ol / 2 - Hig) * Dili + qrdv / 2 * Dili + (fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili))
                        End If

                        demo9 = 0
                    End If
                    ok = ok - 1
                    If ok = 0 Then Exit For
                Next
            Else
                ' When legs are left but the conditions fail, Text7(40) is shown.
                If ok > 0 Then Text7(40).Visible = True
            End If

            ' Inner-side legs for the even layout, used only if the outer pass left budget.
            If ((qrkn = qrkv Or (krzv = 1)) And ok > 0 And ivn = 0) Then
                For ipoz = 1 To qrkn / 2
                    Graf1.DrawLine(pen1, CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 - (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili + qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))
                    ok = ok - 1
                    If ok = 0 Then Exit For

                    Graf1.DrawLine(pen1, CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 + demo * ((fi9ol / 2 - Zz) * Dili + qrdn / 2 * Dili)), CInt(P1.Width / 2 + (VisPriK / 2 + VisPriK * (ipoz - 1)) * Dili - qrdn / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili)))

                    ok = ok - 1
                    If ok = 0 Then Exit For
                Next
            End If
' Upper row; when qrkv = 0, everything up to met99 is skipped.
met_v:
            ' vercnia
            If qrkv = 0 Then GoTo met99
            If hdurr.Checked = True Then GoTo met_vr
            ' The upper row's distance comes from Text1(20) when mirrored and from Text1(25)
            ' otherwise, so the cover check uses the edge the row actually faces.
            If demo = -1 Then
                ppp = "нижней"
                Hig = Val(Text1(20).Text)
            Else
                ppp = "верхней"
                Hig = Val(Text1(25).Text)
            End If
            ' Same cover checks as the lower row, but they depend only on kpod, with no ktra or
            ' iogne variant.
            If kpod = 0 Then
                If Hig - Int(qrdv * 10) / 10 / 2 < Int(qrdv * 10) / 10 Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры меньше диаметра стержня ! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                If Hig - Int(qrdv * 10) / 10 / 2 < 1.99 And rt1(0).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                If Hig - Int(qrdv * 10) / 10 / 2 < 2.49 And rt1(1).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 2.5см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                If Hig - Int(qrdv * 10) / 10 / 2 < 2.99 And rt1(2).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 3см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
                If Hig - Int(qrdv * 10) / 10 / 2 < 3.99 And rt1(3).Checked = True Then MsgBox("Внимание! Толщина защитного слоя для " + ppp + " арматуры при заданных условиях эксплуатации не должна быть меньше 4см! (требования п.10.3.2 СП63.13330.2012)", MsgBoxStyle.Exclamation, "Конструирование")
            End If

met_vr:
            ' With krzv = 1 the upper row is placed only where stirrup legs land (see rzv9), not
            ' with the normal qrkv layout.
            If krzv = 1 Then GoTo rzv9

            If qrkv = 1 Then

                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If

                ' The centre y is the top edge moved Hig toward the middle when demo = 1, and the
                ' bottom edge when demo = -1.
                Graf1.FillEllipse(ob, CInt(P1.Width / 2 - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili) - qrdv / 2 * Dili), _
                    CInt(qrdv * Dili), CInt(qrdv * Dili))

                Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * ((fi9ol / 2 - Hig) * Dili) - qrdv / 2 * Dili), _
                    CInt(qrdv * Dili), CInt(qrdv * Dili))

                pen1.Color = Color.Black
            End If

            ' Odd upper count: one centre bar plus (qrkv - 1)/2 pairs at multiples of Pog.
            If qrkv > 1 And qrkv / 2 <> Int(qrkv / 2) Then
                'sechenie  nechetnoe   sverhu

                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                Graf1.FillEllipse(ob, CInt(P1.Width / 2 - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                    CInt(qrdv * Dili), CInt(qrdv * Dili))
                Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                    CInt(qrdv * Dili), CInt(qrdv * Dili))

                For ipoz = 1 To (qrkv - 1) / 2
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                Next
                pen1.Color = Color.Black
            End If

            ' Even upper count: pairs at ±(Pog/2 + Pog*(ipoz-1)), the same pattern as the even
            ' lower row.
            If qrkv > 1 And qrkv / 2 = Int(qrkv / 2) Then
                'sechenie  chetnoe   sverhu
                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                For ipoz = 1 To qrkv / 2
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                Next
                pen1.Color = Color.Black
            End If

            ' A non-rectangular section with ixm = 1 also shows Text7(40).
            If _Toolbar4_Button1.Checked = False And ixm = 1 Then
                Text7(40).Visible = True
            End If
            ' The normal upper layout finishes here and skips the rzv9 branch.
            GoTo met99
' Upper bars follow the lower row's layout, but only as many as the transverse bar count allows.
rzv9:
            'sechenie tav'r  sver-hu
            ok = qrkp
            ' The guard checks qrkv, but parity and loop bounds come from qrkn, so this row copies
            ' the lower row's positions at pitch Pog with diameter qrdv.
            If qrkv > 1 And qrkn / 2 <> Int(qrkn / 2) Then
                'za earh + zadac poper. sverhu

                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                ' Bars are drawn from the outside inward, left then right, until ok is used up.
                ' Example: qrkn = 5, Pog = 5, qrkp = 3 gives bars at -10, +10 and -5, with no
                ' centre bar.
                For ipoz = (qrkn - 1) / 2 To 1 Step -1
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                          CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    ok = ok - 1
                    If ok = 0 Then Exit For

                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                            CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + Pog * ipoz * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    ok = ok - 1
                    If ok = 0 Then Exit For
                Next
                pen1.Color = Color.Black
            End If
            ' Even lower count: the upper bars go at ±(Pog/2 + Pog*(ipoz-1)) from the outermost
            ' pair inward, limited by ok the same way.
            If qrkv > 1 And qrkn / 2 = Int(qrkn / 2) Then
                'za earh + zad sverhu

                If ktra = 0 Then
                    pen1.Color = Color.Black
                Else
                    pen1.Color = Color.Blue
                    ob.Color = Color.Blue
                End If
                For ipoz = qrkn / 2 To 1 Step -1
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 - (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 - (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    ok = ok - 1
                    sys9 = sys8
                    If ok = 0 Then Exit For
                    Graf1.FillEllipse(ob, CInt(P1.Width / 2 + (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                                         CInt(qrdv * Dili), CInt(qrdv * Dili))
                    Graf1.DrawEllipse(pen1, CInt(P1.Width / 2 + (Pog / 2 + Pog * (ipoz - 1)) * Dili - qrdv / 2 * Dili), CInt(P1.Height / 2 - demo * (fi9ol / 2 - Hig) * Dili - qrdv / 2 * Dili), _
                        CInt(qrdv * Dili), CInt(qrdv * Dili))
                    ok = ok - 1
                    If ok = 0 Then Exit For
                Next
                pen1.Color = Color.Black
            End If
' Common end of the reinforcement drawing: makes P1 visible and assigns img1 to it.
met99:
            P1.Visible = True
            P1.Image = img1
        End If
        ' pen1 is a shared field and is not disposed here; it keeps whatever colour and width the
        ' last branch set.
        dalbawnKKK.Dispose()
        ob.Dispose()


    End Sub

End Class
End Namespace
