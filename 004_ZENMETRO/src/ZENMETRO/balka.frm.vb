' Runs an automated search on the form: after guard checks, it lowers the value in Text1(0) one
' thousandth at a time and reruns the calculation through cmdrasch_Click after each change. It
' stops on the result colours of Text8 or when qa0 reaches qar. Status goes into iogne: 0 if a
' guard fails, 2 if errtg is off, 3 while running and 1 when done. Edited text boxes are restored
' afterwards.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region

    Private Sub ogne1()
        ' Any failed precondition leaves iogne at 0. Text1(0) must lie in 0.04..0.2, and Text1(25)
        ' may be at most Text1(0)*50, for example 8 for 0.16.
        If Command() <> "" Or kpod = 1 Or _Toolbar4_Button1.Checked = False Or Val(Text1(8).Text) <> 0 Or Me.Command4.Text <> "Плита" Or kfw <> 9960 Or ktra = 1 Or Val(Text1(0).Text) < 0.04 Or Val(Text1(0).Text) > 0.2 Or Val(Text1(25).Text) > Val(Text1(0).Text) * 100 / 2 Then iogne = 0 : Exit Sub
        If errtg.Checked = False Then iogne = 2 : Exit Sub
        iogne = 3
        Dim bc, bo, muj As Short
        ' Text1(0) is handled in thousandths, so 0.16 gives hg = 160.
        Dim hg As Short = Val(Text1(0).Text) * 1000
        ' Text1(17) is scaled by Text1(28)/kprklkf1 and shown rounded to a whole number. tt$ and
        ' vv$ keep the original texts for restoring.
        Dim hy As Double = Val(Text1(17).Text) / Val(kprklkf1.Text) * Val(Text1(28).Text)
        Dim tt$, vv$ : tt$ = Text1(0).Text : vv$ = Text1(17).Text
        Text1(17).Text = VB6.Format(hy, "0")
        If efr.Checked = True Then bc = 1 Else bc = 0
        If mnvrprt.Checked = True Then bo = 1 Else bo = 0
        If mn_progib(0).Checked = True Then muj = 1 Else muj = 0
        ' The handler of each checked item is called here and again after the loop, the second
        ' time with mnvrprt before mn_progib(0).
        If bc = 1 Then efr_Click(efr, New System.EventArgs())
        If muj = 1 Then mn_progib_Click(mn_progib(0), New System.EventArgs())
        If bo = 1 Then mnvrprt_Click(mnvrprt, New System.EventArgs())
        i_tpr = 0
        ' Counts down, for example from 159 to 80 when hg = 160.
        For hr As Short = hg - 1 To hg / 2 Step -1
            Text1(0).Text = VB6.Format(hr / 1000, "0.0##")
            cmdrasch_Click(cmdrasch(1), New System.EventArgs())
            ' And binds tighter than Or, so this stops if Text8(0) is &HE0E0E0 with Text8(1) red,
            ' or if Text8(0) is red.
            If System.Drawing.ColorTranslator.ToOle(Text8(0).BackColor) = &HE0E0E0 And System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Or System.Drawing.ColorTranslator.ToOle(Text8(0).BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then Exit For
            If qa0 >= qar Then Exit For
            ' i_tpr counts steps whose Text8(1) is grey or red. Any other colour ends the search.
            If System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor) = &HE0E0E0 Or System.Drawing.ColorTranslator.ToOle(Text8(1).BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then i_tpr = i_tpr + 1 Else Exit For
        Next hr
        If bc = 1 Then efr_Click(efr, New System.EventArgs())
        If bo = 1 Then mnvrprt_Click(mnvrprt, New System.EventArgs())
        If muj = 1 Then mn_progib_Click(mn_progib(0), New System.EventArgs())
        Text1(0).Text = tt$
        Text1(17).Text = vv$
        ' Reached after any early Exit For as well.
        iogne = 1
    End Sub

End Class
End Namespace
