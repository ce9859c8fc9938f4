' Part of the balka form that works on the section and reinforcement inputs. obmen swaps the two
' reinforcement sets between the form's fields by driving Command5 and Command3 clicks, then swaps
' the spacing and count labels and the Text1(20) and Text1(25) values. podbor searches the
' dimensions in Text1(1) and Text1(0) on a 0.01 grid and runs the form's calculation for each
' candidate. It keeps the passing candidate with the smallest product and locks most of the
' interface while it runs. dvut fills the shared values jh0, jh1, jb, jb_ and jhf from Text1
' fields, depending on which toolbar button is checked.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checked states of these buttons choose how dvut reads Text1(15) and what it subtracts
    ''' from the Text1(0) value; with Button1 checked, dvut does nothing.
    ''' </summary>
    Public WithEvents _Toolbar4_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar4_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar4_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame8 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents mnufile As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Each click leaves values in Text3, Text4, Text6 and a counter (kchs or kchr). Those values
    ''' are captured and then written back before the opposite click, so each set ends up under the
    ''' other. Changing the order of clicks and assignments would copy one set over both.
    ''' </summary>
    Private Sub obmen()

        Command5_Click(Command5, New System.EventArgs())
        Dim kchs0 As Short = kchs
        Dim s5 = Text3.Text
        Dim s6 = Text4.Text
        Dim s7 = Text6.Text
        Command3_Click(Command3, New System.EventArgs())
        Dim kchr0 As Short = kchr
        Dim s5_ = Text3.Text
        Dim s6_ = Text4.Text
        Dim s7_ = Text6.Text
        Text3.Text = s5
        Text4.Text = s6
        Text6.Text = s7
        kchr = kchs0
        Command5_Click(Command5, New System.EventArgs())
        Text3.Text = s5_
        Text4.Text = s6_
        Text6.Text = s7_
        kchs = kchr0
        Command3_Click(Command3, New System.EventArgs())

        ' Exchanges the numbers between the top and bottom spacing and count labels, keeping each
        ' label's own caption. Val reads only the leading number, so shp1 "150 - ..." and shp "200
        ' - ..." become 200 and 150.
        sarz1 = krst.Text
        sarz2 = ksst.Text
        sarz3 = shp1.Text
        sarz4 = shp.Text
        shp1.Text = VB6.Format(Val(sarz4), "0") & " - Шаг верхней арматуры,мм (0-произвольно)"
        shp.Text = VB6.Format(Val(sarz3), "0") & " - Шаг нижней арматуры,мм (0-произвольно)"
        ksst.Text = VB6.Format(Val(sarz1), "0") & " - Количество верхних стержней (0-произвольно)"
        krst.Text = VB6.Format(Val(sarz2), "0") & " - Количество нижних стержней (0-произвольно)"
        ' TextBox39 is the temporary holder for this swap, so afterwards it still shows the old
        ' Text1(20) value.
        TextBox39.Text = Text1.Item(20).Text
        Text1.Item(20).Text = Text1.Item(25).Text
        Text1.Item(25).Text = TextBox39.Text

        obmen_dvut()
    End Sub
    ''' <summary>
    ''' kpod is the flag shared with the calculation routines: 1 while a candidate is being
    ''' computed, negative when a run ends or rejects it, and 0 when no search is running.
    ''' </summary>
    Private Sub podbor()
        ' With both dimensions fixed there is only one candidate, so the search is refused; with
        ' one fixed, only the other varies.
        If xxx0.Checked And xxx1.Checked Then
            MsgBox("Высота сечения и ширина пользователем зафиксированы - подбор потерял свой смысл!", MsgBoxStyle.Exclamation, "Подбор сечения")
            Exit Sub
        End If
        If xxx2.Checked And efr.Checked = False Then
            MsgBox("Программа не может подобрать сечение с конструктивным поперечным армированием, так как расчет на поперечку отключен!", MsgBoxStyle.Exclamation, "Подбор сечения")
            Exit Sub
        End If
        kpod = 1
        efrf_Click(efrf, New System.EventArgs())
        ergr_Click(ergr, New System.EventArgs())
        Dim k As Short
        For k = 0 To 15
            Option3.Item(k).Visible = False
        Next k
        Frame3.Enabled = False
        Frame5.Enabled = False
        Frame8.Item(1).Enabled = False
        Text5.Visible = False
        cmdrasch.Item(0).Text = "Стоп"
        ' s keeps the button's original height so that label 1 can restore it. The button is
        ' stretched down over cmdrasch(1), which is hidden during the search.
        Dim s As Short = cmdrasch.Item(0).Height
        cmdrasch.Item(0).Height = cmdrasch.Item(1).Height + cmdrasch.Item(1).Top - cmdrasch.Item(0).Top
        cmdrasch.Item(1).Visible = False
        Command5.Enabled = False
        Command3.Enabled = False
        Command6.Enabled = False
        Command1.Enabled = False
        Command4.Enabled = False
        Text8.Item(0).Visible = False
        Text8.Item(1).Visible = False
        Text8.Item(2).Visible = False
        Text8.Item(3).Visible = False
        Text8.Item(4).Visible = False
        mnufile.Enabled = False
        mnbe.Enabled = False
        frgr.Enabled = False
        mnuplt.Enabled = False
        dop.Enabled = False
        poper.Enabled = False
        mn_progib1.Enabled = False
        dsf.Enabled = False
        mnuspravka1.Enabled = False
        mntre.Enabled = False
        Pb1.Minimum = 0
        Pb1.Visible = True
        Pb1.Value = 0
        kpod = 1
        Dim a1, b1, aa, bb As Double
        Dim lrmax, lbmax, amax, bmax As Double
        Dim a1_, b1_ As String
        lrmax = 0
        lbmax = 0
        ' The 0.0001 margin lets the 0.01 steps reach the entered value despite rounding in
        ' repeated additions; 0.3 gives 0.3001, so a1 runs 0, 0.01 ... 0.30.
        aa = (Val(Text1.Item(1).Text) + 0.0001)
        bb = (Val(Text1.Item(0).Text) + 0.0001)
        a1_ = Text1.Item(1).Text
        b1_ = Text1.Item(0).Text
        amax = 0
        ' Checking xxx1 starts the outer loop at its end value, which fixes the Text1(1)
        ' dimension; xxx0 does the same for Text1(0).
        If xxx1.Checked = True Then amax = aa
        bmax = 0
        If xxx0.Checked = True Then bmax = bb
        ' Approximates the iteration count: 0.3001 and 0.6001 give about 1801, while the loops run
        ' 31 × 61 = 1891 times. The check inside the loop stops Value from reaching Maximum.
        If xxx0.Checked = False And xxx1.Checked = False Then Pb1.Maximum = aa * 100 * 100 * bb
        If xxx0.Checked = True And xxx1.Checked = False Then Pb1.Maximum = 100 * aa
        If xxx0.Checked = False And xxx1.Checked = True Then Pb1.Maximum = 100 * bb
        If Combo1.Item(1).Visible = False Then 'прототипы нужно закрыть
            p2.Visible = False
            p3.Visible = False
            p4.Visible = False
            Frame7.Enabled = False
        End If
        SB1.Enabled = False
        For a1 = amax To aa Step 0.01
            For b1 = bmax To bb Step 0.01
                If Pb1.Value + 1 < Pb1.Maximum Then Pb1.Value = Pb1.Value + 1
                ' Once a passing section exists, candidates with a larger product are skipped
                ' without calculation unless nnn is checked. Checked candidates still cannot
                ' replace the best one.
                If lrmax <> 0 And lbmax <> 0 And lbmax * lrmax < a1 * b1 And nnn.Checked = False Then GoTo 2
                ' Each dimension times 100 must be at least Text1(20) plus Text1(25) plus 5. With
                ' qqq checked, the same sum using a nonzero shp or shp1 spacing divided by 10 must
                ' also fit.
                If a1 * 100 < Val(Text1.Item(20).Text) + Val(Text1.Item(25).Text) + 5 Then GoTo 2
                If a1 * 100 < Val(Text1.Item(20).Text) + Val(Text1.Item(25).Text) + Val(shp.Text) / 10 And qqq.Checked = True And Val(shp.Text) > 0 Then GoTo 2
                If a1 * 100 < Val(Text1.Item(20).Text) + Val(Text1.Item(25).Text) + Val(shp1.Text) / 10 And qqq.Checked = True And Val(shp1.Text) > 0 Then GoTo 2
                If b1 * 100 < Val(Text1.Item(20).Text) + Val(Text1.Item(25).Text) + 5 Then GoTo 2
                ' The candidate is written into the inputs because the calculation routines read
                ' the dimensions from these fields.
                Text1.Item(1).Text = VB6.Format(a1, "0.000")
                Text1.Item(0).Text = VB6.Format(b1, "0.000")
                ' kfw, lrpodsdp and the visibility of Combo1(1) decide which calculation runs;
                ' lrpodsdp values 1 and 2 use mxras and myras.
                If kfw = 9960 And lrpodsdp = 0 Then cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
                If Combo1.Item(1).Visible = False And lrpodsdp = 0 Then rasch_prolet_Click(rasch_prolet, New System.EventArgs())
                If lrpodsdp = 1 Then Call mxras()
                If lrpodsdp = 2 Then Call myras()
                ' kpod is reset to 1 at label 2 on every pass. A value of -1, -2 or -3 here was
                ' therefore set during this candidate's calculation, and it ends the whole search
                ' at label 3.
                If kpod = -1 Or kpod = -2 Or kpod = -3 Then GoTo 3
                ' A red Text5 or Text8(4), or kpod = -4, rejects only this candidate. Colors are
                ' compared as OLE values because Color equality also checks whether a color is
                ' named.
                If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Or kpod = -4 Or System.Drawing.ColorTranslator.ToOle(Text8.Item(4).BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then GoTo 2
                ' Ties keep the first section found, since replacement needs a strictly smaller
                ' product.
                If lrmax = 0 Or lbmax = 0 Then
                    lrmax = a1
                    lbmax = b1
                ElseIf lbmax * lrmax > a1 * b1 Then
                    lrmax = a1
                    lbmax = b1
                End If
2:              kpod = 1
            Next b1
        Next a1
        kpod = 0
        ' The best section is written back and calculated again so the form shows its results.
        ' GoTo 1 skips restoring the original dimensions and clearing the results.
        If lrmax <> 0 And lbmax <> 0 Then
            Text1.Item(1).Text = VB6.Format(lrmax, "0.000")
            Text1.Item(0).Text = VB6.Format(lbmax, "0.000")
            If kfw = 9960 And lrpodsdp = 0 Then cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            If Combo1.Item(1).Visible = False And lrpodsdp = 0 Then rasch_prolet_Click(rasch_prolet, New System.EventArgs())
            GoTo 1
        End If


3:      If kpod = -2 Or kpod = -3 Then
            ' kpod -2 or -3 means the search was interrupted, and -3 also ends the program.
            ' Falling out of the loops with no result leaves kpod at 0 and gives the failure
            ' message.
            MsgBox("Прервано пользователем", MsgBoxStyle.Exclamation, "Подбор сечения")
            If kpod = -3 Then End
        Else
            MsgBox("Не удалось подобрать сечение!", MsgBoxStyle.Exclamation, "Подбор сечения")
        End If


        ' On failure or interruption, the entered dimensions are restored and every result field
        ' goes back to gray "---".
        kpod = 0
        Text1.Item(1).Text = a1_ 'возвращаем исходные данные по ширине и высоте
        Text1.Item(0).Text = b1_
        Text5.Text = ""
        Text8.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text8.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text8.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text8.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text8.Item(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text25.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text29.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Text8.Item(0).Text = "---"
        Text8.Item(1).Text = "---"
        Text8.Item(2).Text = "---"
        Text8.Item(3).Text = "---"
        Text8.Item(4).Text = "---"
        Text23.Text = "---"
        Text24.Text = "---"
        Text25.Text = "---"
        Text29.Text = "---"
        Graf1.Clear(System.Drawing.Color.White)
        Text7.Item(40).Visible = False
1:      If Combo1.Item(1).Visible = False Then 'прототипы нужно включить
            p2.Visible = True
            p3.Visible = True
            p4.Visible = True
            Text11.Visible = False
            Text12.Visible = False
            Text13.Visible = False
            Frame7.Enabled = True
        End If
        ' From label 1 on, both the success and the failure paths undo the locking. cmdrasch(1)
        ' comes back only when kfw is 9960.
        SB1.Enabled = True
        Text8.Item(0).Visible = True
        Text8.Item(1).Visible = True
        Text8.Item(2).Visible = True
        Text8.Item(3).Visible = True
        Text8.Item(4).Visible = True
        Pb1.Visible = False
        cmdrasch.Item(0).Text = "Подбор сечения"
        If kfw = 9960 Then cmdrasch.Item(1).Visible = True
        cmdrasch.Item(0).Height = s
        Command5.Enabled = True
        Command3.Enabled = True
        Command6.Enabled = True
        Command1.Enabled = True
        Command4.Enabled = True
        For k = 0 To 15
            Option3.Item(k).Visible = True
        Next k
        Frame3.Enabled = True
        Frame5.Enabled = True
        Frame8.Item(1).Enabled = True
        Frame2.Enabled = True
        Text5.Visible = True
        mnufile.Enabled = True
        mnbe.Enabled = True
        mnuplt.Enabled = True
        frgr.Enabled = True
        dop.Enabled = True
        poper.Enabled = True
        mn_progib1.Enabled = True
        dsf.Enabled = True
        mnuspravka1.Enabled = True
        mntre.Enabled = True
    End Sub


    ''' <summary>
    ''' Every value is scaled by 100. jb normally comes from Text1(1) and jb_ from Text1(15);
    ''' Button4 swaps them.
    ''' </summary>
    Private Sub dvut()
        If _Toolbar4_Button1.Checked = True Then Exit Sub
        jh0 = CDbl(Val(Text1.Item(23).Text)) * 100
        jh1 = CDbl(Val(Text1.Item(22).Text)) * 100
        jb_ = CDbl(Val(Text1.Item(15).Text)) * 100
        jb = CDbl(Val(Text1.Item(1).Text)) * 100
        Dim j As Short
        If _Toolbar4_Button2.Checked = True Then
            ' "0.4/0.2" gives j = 4 and Right(..., 3) = "0.2", so jb = 20, while jb_ stays 40
            ' because Val stops at the slash. Without a slash, jb keeps the Text1(1) value.
            j = InStr(1, Text1.Item(15).Text, "/")
            If j >= 1 Then jb = CDbl(Val(VB.Right(Text1.Item(15).Text, Len(Text1.Item(15).Text) - j))) * 100
        End If
        If _Toolbar4_Button4.Checked = True Then jb = CDbl(Val(Text1.Item(15).Text)) * 100 : jb_ = CDbl(Val(Text1.Item(1).Text)) * 100
        ' jhf is the Text1(0) value minus jh1 and jh0 with Button2, or minus only jh0 with
        ' Button3. It is left unchanged when neither button is checked.
        If _Toolbar4_Button2.Checked = True Then jhf = CDbl(Val(Text1.Item(0).Text)) * 100 - jh1 - jh0
        If _Toolbar4_Button3.Checked = True Then jhf = CDbl(Val(Text1.Item(0).Text)) * 100 - jh0
    End Sub

End Class
End Namespace
