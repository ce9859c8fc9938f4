' Runs the beam calculation behind the form's span button, either for the single element in result
' column 7 or, when ikons is nonzero, for the left cantilever, spans 1–5 and the right cantilever
' in columns 6–12. Each pass drives cmd1_Click, Command5_Click and Command3_Click and then copies
' the resulting globals and text boxes into the shared table st14, one column per element. UI
' state (check boxes, toolbar buttons, pictures, grid visibility, selected option) is saved first
' and restored afterwards. The flags iop7, iop9, iop10, imntop, ijjdd and ich34 are raised around
' programmatic changes and calls, and kot limits report output to the span the user had selected.
' Three helpers write the qrmax globals back into qrmaxi, lay out the progress bar, swap three
' value pairs, and append the qsw result text.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the user's Ch3/Ch4 and toolbar states unchanged across the run by saving them first
    ''' and writing them back at the end of both paths.
    ''' </summary>
    Private Sub rasch_prolet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rasch_prolet.Click
        ' iop7 is 1 while a run is in progress, so a second click or a re-entrant call does
        ' nothing.
        If iop7 = 1 Then Exit Sub
        qmpre = 0
        ch3jk()

        ' ikons = 0 takes the short path, which fills only column 7 of st14; any other value goes
        ' to the all-spans loop.
        If ikons <> 0 Then GoTo CalcAllSpans

        Dim e, f As Short
        Dim pChecked1, pChecked2 As Short
        If Ch3.Checked = False Then pChecked1 = 0 : Else pChecked1 = 1
        If Ch4.Checked = False Then pChecked2 = 0 : Else pChecked2 = 1
        ' Option 7 is selected, Ch4 is forced off and Ch3 on for the calculation; the saved values
        ' are put back at the end.
        Option7(7).Checked = True
        Ch4.Checked = 0
        Ch3.Checked = 1
        iop7 = 1

        Dim e1 As Short
        e1 = 7


        Label13(1).Text = "[ - ]"

        ' ktipr1 is reset before cmd1_Click, and imntop is held at 1 only for the duration of that
        ' call.
        ktipr1 = 0 '0123
        imntop = 1
        cmd1_Click()
        imntop = 0

        iop7 = 0
        ' st14 rows per element: 8–10 kch values, 12–20 sra/ssj/spo strings, 21–28 "text^colour"
        ' pairs, 29–33 qrk/qrd values, 34–35 qrsh values, 40–41 Text5 text and colour, 42 ktipr1.
        st14(8, e1) = Str(Module1.kchs)
        st14(9, e1) = Str(Module1.kchr)
        st14(10, e1) = Str(Module1.kchp)
        st14(34, e1) = Str(qrshn1)
        st14(35, e1) = Str(qrshv1)
        st14(12, e1) = sra1
        st14(13, e1) = sra2
        st14(14, e1) = sra3
        st14(15, e1) = ssj1
        st14(16, e1) = ssj2
        st14(17, e1) = ssj3
        st14(18, e1) = spo1
        st14(19, e1) = spo2
        st14(20, e1) = spo3
        st14(40, e1) = Text5.Text
        ' Colours are stored as OLE colour numbers converted by Str, so they carry a leading space
        ' for positive values.
        st14(41, e1) = Str(System.Drawing.ColorTranslator.ToOle(Text5.BackColor))
        st14(21, e1) = Text8(1).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor))
        st14(22, e1) = Text8(0).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(0).BackColor))
        st14(23, e1) = Text8(3).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(3).BackColor))
        st14(24, e1) = Text8(2).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(2).BackColor))
        st14(25, e1) = Text8(4).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(4).BackColor))
        st14(26, e1) = Text25.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text25.BackColor))
        st14(27, e1) = Text24.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text24.BackColor))
        st14(28, e1) = Text23.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text23.BackColor))
        st14(29, e1) = Str(qrkv)
        st14(30, e1) = Str(qrkn)
        st14(31, e1) = Str(qrkp)
        st14(32, e1) = Str(qrdv)
        st14(33, e1) = Str(qrdn)
        st14(42, e1) = Str(ktipr1)

        ktipr = ktipr1
        If pChecked1 = 0 Then Ch3.Checked = 0 : Else Ch3.Checked = 1
        If pChecked2 = 0 Then Ch4.Checked = 0 : Else Ch4.Checked = 1

        Exit Sub

CalcAllSpans:

        ' qrmmaxcrc3_ holds the qrmmaxcrc3 value captured from the report span; zero means none
        ' was captured, which is tested at the end.
        qrmmaxcrc3_ = 0
        Dim rr As Short
        ' Remembers which of the grids MS1, MS4, MS5, MS6 is visible; if several are, the later
        ' test wins, and if none is, rr stays 0.
        If MS1.Visible Then rr = 1
        If MS4.Visible Then rr = 4
        If MS5.Visible Then rr = 5
        If MS6.Visible Then rr = 6


        Dim pR1 As Short

        If Ch3.Checked = False Then pChecked1 = 0 : Else pChecked1 = 1
        If Ch4.Checked = False Then pChecked2 = 0 : Else pChecked2 = 1


        ' The four pictures are copied into formt so the per-span runs can redraw p2–p5 freely and
        ' the originals can be put back afterwards.
        formt.p2.Image = p2.Image.Clone
        formt.p3.Image = p3.Image.Clone
        formt.p4.Image = p4.Image.Clone
        formt.p5.Image = p5.Image.Clone

        Ch4.Checked = 0
        Ch3.Checked = 1

        Dim pA, pB, pC, pD, pE As String

        ' Toolbar states are kept as Boolean text ("True"/"False") and converted back when
        ' assigned to Checked.
        pA = _Toolbar3_Button1.Checked
        pB = _Toolbar3_Button2.Checked
        pC = _Toolbar3_Button4.Checked
        pD = _Toolbar3_Button5.Checked
        pE = _Toolbar3_Button6.Checked


        ' Columns 6–12 are reset before the loop so skipped elements show blanks, "---" with
        ' Text7(0)'s colour, and zeros. Rows 8–10, 32–35 and 42 are not reset.
        For f = 6 To 12
            For pR1 = 12 To 20
                st14(pR1, f) = ""
            Next pR1

            For pR1 = 21 To 28
                st14(pR1, f) = "---^" & Str(System.Drawing.ColorTranslator.ToOle(Text7(0).BackColor))
            Next pR1

            st14(29, f) = "0"
            st14(30, f) = "0"
            st14(31, f) = "0"
            st14(40, f) = ""
            st14(41, f) = Str(14737632)

        Next f


        Dim kotWasSet As Short

        ' kot is cleared for the loop and remembered in kotWasSet, so report text is produced only
        ' for the originally selected element.
        If kot = 1 Then
            kot = 0
            kotWasSet = 1
        Else
            kotWasSet = 0

        End If

        Dim opc As Short

        ' opc becomes the index of the checked option among 6–12, and stays 0 if none is checked.
        ' All those options are hidden while the loop runs.
        For e = 6 To 12
            Option7(e).Visible = False
            If Option7(e).Checked = True Then opc = e
        Next e

        Dim tt1, tt2 As String

        iop7 = 1
        For e = 6 To 12
            iop9 = e
            ' A disabled option is not checked; the same element is skipped further down.
            If Option7(e).Enabled = 0 Then
            Else
                iop10 = 0
                Option7(e).Checked = True
            End If


            If e = 6 Then
                Label13(1).Text = "[ Левая консоль ]"
                Label13(1).Refresh()
            End If

            If e = 12 Then
                Label13(1).Text = "[ Правая консоль ]"
                Label13(1).Refresh()
            End If


            ' Span labels use e − 6, so e = 8 shows "Пролет  2", with Str adding a leading space.
            If e > 6 And e < 12 Then
                Label13(1).Text = "[ Пролет " & Str(e - 6) & " ]"
                Label13(1).Refresh()
            End If

            iop10 = 1

            ' A cantilever is skipped when its st12 row-2 value is zero or its Check2 box is
            ' ticked; skipped elements keep the reset values in st14.
            If e = 6 And (Val(st12(2, 6)) = 0 Or Check2(2).Checked = True) Then GoTo NextSpan
            If e = 12 And (Val(st12(2, 12)) = 0 Or Check2(3).Checked = True) Then GoTo NextSpan
            If Option7(e).Enabled = 0 Then GoTo NextSpan
            ' Loads this element's stored maxima from qrmaxi columns 1, 2 and 5–20 and qrmmaxi
            ' columns 1–12 into the globals used by the calculation.
            qrmax1 = qrmaxi(e, 1)
            qrmax2 = qrmaxi(e, 2)
            qrmaxv1 = Module1.qrmaxi(e, 5)
            qrmaxn1 = Module1.qrmaxi(e, 6)
            qrmaxv2 = Module1.qrmaxi(e, 7)
            qrmaxn2 = Module1.qrmaxi(e, 8)
            qrmaxvh1 = Module1.qrmaxi(e, 9)
            qrmaxnh1 = Module1.qrmaxi(e, 10)
            qrmaxvh2 = Module1.qrmaxi(e, 11)
            qrmaxnh2 = Module1.qrmaxi(e, 12)
            qrmaxvhh1 = Module1.qrmaxi(e, 13)
            qrmaxnhh1 = Module1.qrmaxi(e, 14)
            qrmaxvhh2 = Module1.qrmaxi(e, 15)
            qrmaxnhh2 = Module1.qrmaxi(e, 16)
            qrmaxvhhh1 = Module1.qrmaxi(e, 17)
            qrmaxnhhh1 = Module1.qrmaxi(e, 18)
            qrmaxvhhh2 = Module1.qrmaxi(e, 19)
            qrmaxnhhh2 = Module1.qrmaxi(e, 20)

            qrmmax1 = Module1.qrmmaxi(e, 1)
            qrmmax2 = Module1.qrmmaxi(e, 2)
            qrmmax3 = Module1.qrmmaxi(e, 3)
            qrmmax4 = Module1.qrmmaxi(e, 4)

            qrmmaxcrc1 = Module1.qrmmaxi(e, 5)
            qrmmaxcrc2 = Module1.qrmmaxi(e, 6)


            qrmmaxcrc1_ = Module1.qrmmaxi(e, 11)
            qrmmaxcrc2_ = Module1.qrmmaxi(e, 12)

            ' Each crc value becomes the absolute difference of the two stored columns, e.g.
            ' qrmmaxi(e,5) = 3 and qrmmaxi(e,11) = 5 give qrmmaxcrc1 = 2; equal values give 0.
            If qrmmaxcrc1_ - qrmmaxcrc1 = 0 Then
                qrmmaxcrc1 = 0
            Else
                qrmmaxcrc1 = Math.Abs(qrmmaxcrc1_ - qrmmaxcrc1)
            End If

            If qrmmaxcrc2_ - qrmmaxcrc2 = 0 Then
                qrmmaxcrc2 = 0
            Else
                qrmmaxcrc2 = Math.Abs(qrmmaxcrc2_ - qrmmaxcrc2)
            End If



            qmaxleftall = Module1.qrmmaxi(e, 7)
            qmaxrightall = Module1.qrmmaxi(e, 8)
            qmaxleft = Module1.qrmmaxi(e, 9)
            qmaxright = Module1.qrmmaxi(e, 10)
            ' Unlike the crc values, these differences keep their sign: qrmmaxi(e,7) = 10 and
            ' qrmmaxi(e,9) = 4 give qmaxleft = 6, while 4 and 10 give −6.
            If qmaxleftall - qmaxleft = 0 Then
                qmaxleft = 0
            Else
                qmaxleft = qmaxleftall - qmaxleft
            End If
            If qmaxrightall - qmaxright = 0 Then
                qmaxright = 0
            Else
                qmaxright = qmaxrightall - qmaxright
            End If

            ' ms_tr is pointed at this element through itrans_ms before the calculation runs.
            itrans_ms = e
            ms_tr()
            ' ijjdd is set to 1 around every programmatic toolbar change in this method.
            ijjdd = 1

            CType(Toolbar3.Items(1), ToolStripButton).Checked = 0
            CType(Toolbar3.Items(2), ToolStripButton).Checked = 0
            CType(Toolbar3.Items(4), ToolStripButton).Checked = 0
            CType(Toolbar3.Items(5), ToolStripButton).Checked = 0
            CType(Toolbar3.Items(6), ToolStripButton).Checked = 0

            ijjdd = 0
            ' Cantilevers always run with buttons 2 and 6 checked. Spans reuse the user's saved
            ' buttons when Combo6 is at index 0, and otherwise run with only buttons 1 and 4
            ' checked.
            If e = 6 Or e = 12 Then
                ijjdd = 1
                CType(Toolbar3.Items(2), ToolStripButton).Checked = 1
                CType(Toolbar3.Items(6), ToolStripButton).Checked = 1

                ijjdd = 0

            Else
                ijjdd = 1

                If Combo6.SelectedIndex = 0 Then
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = pA
                    CType(Toolbar3.Items(2), ToolStripButton).Checked = pB
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = pC
                    CType(Toolbar3.Items(5), ToolStripButton).Checked = pD
                    CType(Toolbar3.Items(6), ToolStripButton).Checked = pE
                Else
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = 1
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = 1
                End If

                ijjdd = 0
            End If

            Dim keepReport As Short

            keepReport = 0

            ' Only the element that was selected when kot was 1 runs cmd1_Click with kot = 1.
            If kotWasSet = 1 And opc = e Then
                kot = 1
                keepReport = 1
            End If

            imntop = 1
            ktipr1 = 0
            cmd1_Click()
            imntop = 0


            ' The report text, sprogib and qrmmaxcrc3 from the selected element are captured here,
            ' because later elements overwrite them.
            If keepReport = 1 Then
                tt1 = Form3.R1.Text
                tt2 = sprogib
                qrmmaxcrc3_ = qrmmaxcrc3
            End If

            kot = 0


            ' Command5 and Command3 run after cmd1_Click so their outputs are current when st14
            ' column e is filled, using the same row layout as column 7.
            Command5_Click(Command5, New System.EventArgs())
            Command3_Click(Command3, New System.EventArgs())
            st14(8, e) = Str(Module1.kchs)
            st14(9, e) = Str(Module1.kchr)
            st14(10, e) = Str(Module1.kchp)
            st14(34, e) = Str(qrshn1)
            st14(35, e) = Str(qrshv1)
            st14(12, e) = sra1
            st14(13, e) = sra2
            st14(14, e) = sra3
            st14(15, e) = ssj1
            st14(16, e) = ssj2
            st14(17, e) = ssj3
            st14(18, e) = spo1
            st14(19, e) = spo2
            st14(20, e) = spo3
            st14(40, e) = Text5.Text
            st14(41, e) = Str(System.Drawing.ColorTranslator.ToOle(Text5.BackColor))
            st14(21, e) = Text8(1).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor))
            st14(22, e) = Text8(0).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(0).BackColor))
            st14(23, e) = Text8(3).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(3).BackColor))
            st14(24, e) = Text8(2).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(2).BackColor))
            st14(25, e) = Text8(4).Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text8(4).BackColor))
            st14(26, e) = Text25.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text25.BackColor))
            st14(27, e) = Text24.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text24.BackColor))
            st14(28, e) = Text23.Text & "^" & Str(System.Drawing.ColorTranslator.ToOle(Text23.BackColor))
            st14(29, e) = Str(qrkv)
            st14(30, e) = Str(qrkn)
            st14(31, e) = Str(qrkp)
            st14(32, e) = Str(qrdv)
            st14(33, e) = Str(qrdn)
            st14(42, e) = Str(ktipr1)
NextSpan:
        Next e
        iop7 = 0
        iop9 = 0
        iop10 = 0
        ' The captured report text and sprogib are restored and ms_tr is reloaded for the selected
        ' element. If that element was skipped, tt1 and tt2 were never set, so both end up empty.
        If kotWasSet = 1 Then
            Form3.R1.Text = tt1
            tt1 = ""
            sprogib = tt2
            tt2 = ""
            itrans_ms = opc
            ms_tr()
        End If

        ' ich34 is held at 1 while the saved check states are written back.
        ich34 = 1
        If pChecked1 = 0 Then Ch3.Checked = 0 : Else Ch3.Checked = 1
        If pChecked2 = 0 Then Ch4.Checked = 0 : Else Ch4.Checked = 1
        ich34 = 0

        ' The options become visible again and the originally selected one is rechecked; if opc is
        ' 0, none is rechecked.
        For e = 6 To 12
            Option7(e).Visible = True
            If opc = e Then Option7(e).Checked = True
        Next e

        ' The pictures are cleared and then replaced with fresh clones of the snapshots held in
        ' formt.
        p2.Image = Nothing
        p3.Image = Nothing
        p4.Image = Nothing
        p5.Image = Nothing


        p2.Image = formt.p2.Image.Clone
        p3.Image = formt.p3.Image.Clone
        p4.Image = formt.p4.Image.Clone
        p5.Image = formt.p5.Image.Clone


        ' The remembered grid is shown again only when kpod is 0.
        If kpod = 0 And rr = 1 Then MS1.Visible = True
        If kpod = 0 And rr = 4 Then MS4.Visible = True
        If kpod = 0 And rr = 5 Then MS5.Visible = True
        If kpod = 0 And rr = 6 Then MS6.Visible = True

        ijjdd = 1

        CType(Toolbar3.Items(1), ToolStripButton).Checked = pA
        CType(Toolbar3.Items(2), ToolStripButton).Checked = pB
        CType(Toolbar3.Items(4), ToolStripButton).Checked = pC
        CType(Toolbar3.Items(5), ToolStripButton).Checked = pD
        CType(Toolbar3.Items(6), ToolStripButton).Checked = pE

        ijjdd = 0


        ' A nonzero captured value replaces whatever the last element left in qrmmaxcrc3.
        If Not qrmmaxcrc3_ = 0 Then
            qrmmaxcrc3 = qrmmaxcrc3_
        End If

    End Sub

    ''' <summary>
    ''' Writes the 16 qrmax globals back into qrmaxi columns 5–20 of row itrpro, mirroring the
    ''' loading step in rasch_prolet_Click. Columns 1–4 are left as they are.
    ''' </summary>
    Private Sub zapohh()
        Module1.qrmaxi(itrpro, 5) = qrmaxv1
        Module1.qrmaxi(itrpro, 6) = qrmaxn1
        Module1.qrmaxi(itrpro, 7) = qrmaxv2
        Module1.qrmaxi(itrpro, 8) = qrmaxn2
        Module1.qrmaxi(itrpro, 9) = qrmaxvh1
        Module1.qrmaxi(itrpro, 10) = qrmaxnh1
        Module1.qrmaxi(itrpro, 11) = qrmaxvh2
        Module1.qrmaxi(itrpro, 12) = qrmaxnh2
        Module1.qrmaxi(itrpro, 13) = qrmaxvhh1
        Module1.qrmaxi(itrpro, 14) = qrmaxnhh1
        Module1.qrmaxi(itrpro, 15) = qrmaxvhh2
        Module1.qrmaxi(itrpro, 16) = qrmaxnhh2
        Module1.qrmaxi(itrpro, 17) = qrmaxvhhh1
        Module1.qrmaxi(itrpro, 18) = qrmaxnhhh1
        Module1.qrmaxi(itrpro, 19) = qrmaxvhhh2
        Module1.qrmaxi(itrpro, 20) = qrmaxnhhh2
    End Sub
    ''' <summary>
    ''' Hides a set of input controls, places Frame15 (shown only when kpod is 0), and sizes
    ''' progress bar Pb2 from the row counts of MS1 and MS6.
    ''' </summary>
    Private Sub ksdhf()
        If kpod = 0 Then Frame15.Visible = True
        Text1(27).Visible = False
        Text1(16).Visible = False
        Text1(26).Visible = False
        Text1(28).Visible = False
        Text5.Height = 171
        Text5.Refresh()
        Label3(10).Visible = False
        Label3(28).Visible = False
        Text1(17).Visible = False
        Text1(28).Visible = False

        Op6(0).Visible = False
        Op6(1).Visible = False


        Frame15.Top = 190
        Frame15.Refresh()
        Pb2.Value = 1
        ' And binds tighter than Or, so this reads (Button6 And Button2) Or option 6 Or option 12.
        ' With 5 rows in MS1 and 4 in MS6, the first branch gives 3·2 + 8 + 2·2 = 18 and the
        ' second gives 3·4 + 11 + 2·4 = 31.
        If _Toolbar3_Button6.Checked And _Toolbar3_Button2.Checked Or _
            Option7(6).Checked Or Option7(12).Checked Then
            Pb2.Maximum = (MS1.Rows - 2) * 2 + 8 + (MS6.Rows - 2) * 2
        Else
            Pb2.Maximum = (MS1.Rows - 2) * 4 + 11 + (MS6.Rows - 2) * 4

        End If

        ' Value is set to 1 before the range is set, and Minimum is set last.
        Pb2.Minimum = 1
    End Sub
    ''' <summary>
    ''' Calls obmen, then swaps the qrd, qrk and qrsh value pairs, and adjusts qrx and ktipr from
    ''' the new qrkn.
    ''' </summary>
    Private Sub uwuye()

        obmen()

        ' q is not declared here, so the swaps use and overwrite a shared variable.
        q = qrdv
        qrdv = qrdn
        qrdn = q

        q = qrkv
        qrkv = qrkn
        qrkn = q

        q = qrshv1
        qrshv1 = qrshn1
        qrshn1 = q

        ' After the swap, a zero qrkn copies qrx into qrx10 and sets ktipr to 2; a nonzero qrkn
        ' clears qrx instead.
        If qrkn = 0 Then qrx10 = qrx
        If qrkn <> 0 Then qrx = 0

        If qrkn = 0 Then ktipr = 2

    End Sub
    ''' <summary>
    ''' Appends the largest qsw value, formatted to three decimals (e.g. 12.3456 gives "12.346"),
    ''' with a line naming its source. The text goes to Form3.R1 only when kot is 1 and to Text5
    ''' always.
    ''' </summary>
    Private Sub wuqoo()

        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "Наибольшее значение qsw = " & VB6.Format(qsw2_trans, "0.000") & " кг/см" & vbCrLf

        If kot = 1 And iqsw_trans > 0 And iqsw_trans < 1000 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете силы №" & Str(iqsw_trans) & " опора " & sqsws_trans & vbCrLf
        ' Codes above 1000 name a distributed load by code − 1000, so 1003 prints "q 3". Codes
        ' 1–999 name a force number. The negative codes −1, −2, −3, −33 and −4 name section cases.
        ' Any other code, including 0 and 1000, adds no source line.
        If kot = 1 And iqsw_trans > 1000 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете на распределенную нагрузку q" & Str(iqsw_trans - 1000) & " опора " & sqsws_trans & vbCrLf
        If kot = 1 And iqsw_trans = -1 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете сечения с привязкой h0 - опора " & sqsws_trans & vbCrLf
        If kot = 1 And iqsw_trans = -2 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете сечения с привязкой 2*h0 - опора " & sqsws_trans & vbCrLf
        If kot = 1 And iqsw_trans = -3 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете сечения с привязкой 3*h0 - опора " & sqsws_trans & vbCrLf
        If kot = 1 And iqsw_trans = -33 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете сечения с привязкой 2.4*h0 - опора " & sqsws_trans & vbCrLf
        If kot = 1 And iqsw_trans = -4 Then Form3.R1.Text = Form3.R1.Text & "получено при расчете сечения на распределенную нагрузку" & vbCrLf

        Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Наибольшее значение qsw = " & VB6.Format(qsw2_trans, "0.000") & " кг/см" & vbCrLf

        If iqsw_trans > 0 And iqsw_trans < 1000 Then Text5.Text = Text5.Text & "получено при расчете силы №" & Str(iqsw_trans) & " опора " & sqsws_trans & vbCrLf
        If iqsw_trans > 1000 Then Text5.Text = Text5.Text & "получено при расчете на распределенную нагрузку q" & Str(iqsw_trans - 1000) & " опора " & sqsws_trans & vbCrLf
        If iqsw_trans = -1 Then Text5.Text = Text5.Text & "получено при расчете сечения с привязкой h0 - опора " & sqsws_trans & vbCrLf
        If iqsw_trans = -2 Then Text5.Text = Text5.Text & "получено при расчете сечения с привязкой 2*h0 - опора " & sqsws_trans & vbCrLf
        If iqsw_trans = -3 Then Text5.Text = Text5.Text & "получено при расчете сечения с привязкой 3*h0 - опора " & sqsws_trans & vbCrLf
        If iqsw_trans = -33 Then Text5.Text = Text5.Text & "получено при расчете сечения с привязкой 2.4*h0 - опора " & sqsws_trans & vbCrLf
        If iqsw_trans = -4 Then Text5.Text = Text5.Text & "получено при расчете сечения на распределенную нагрузку" & vbCrLf


        ' Code −4 also selects Op6(1).
        If iqsw_trans = -4 Then Op6(1).Checked = True


    End Sub
End Class
End Namespace
