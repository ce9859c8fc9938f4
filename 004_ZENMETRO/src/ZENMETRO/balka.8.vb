' Code-behind for a form that runs a reinforced-concrete element calculation under several load
' cases and shows the results in the form's text boxes. q_q and q_q1 pick load rows from the grid
' MS6 and run the main calculation in cmdrasch_Click with flags set for that load. sub_3985 and
' kfc then keep the worst utilisation values in Text8(0..3) and colour them. ivnivn checks the
' reinforcement input, runs the calculation, crack check and drawing, and writes the N ratio into
' Text8(4). All the routines pass data through shared fields such as kot, qtrans, qtrans1, kazk,
' irejrpl, ivn1, kwall and kpod. Each flag is set just before the calculation is called and
' cleared after it, so the order of these steps matters.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Pb2 As System.Windows.Forms.ProgressBar
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents rasch_prolet As System.Windows.Forms.Button
    ''' <summary>
    ''' Control arrays from the compatibility library are indexed like ordinary arrays, for example
    ''' Combo1(1), Label13(0) and Option3(ksvog).
    ''' </summary>
    Public WithEvents Combo1 As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents Label13 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Op6 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option3 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Text7 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    ''' <summary>
    ''' Holds the Text8(2) text whose numeric part was the largest seen so far in sub_3985.
    ''' </summary>
    Dim skskw1$
    ''' <summary>
    ''' Running maximum of the number shown in Text8(3), paired with the stored copy of its text.
    ''' </summary>
    Dim jkskw!
    ''' <summary>
    ''' Copied from qh0 when a load row in q_q or q_q1 gives a new largest qsw1.
    ''' </summary>
    Dim qswh0#
    Dim qkdsvn!
    Dim qpri2#
    Dim ssj2$
    Dim qrkv#
    Dim q#
    Dim ssvaya$

    ''' <summary>
    ''' Keeps running maxima over repeated load runs. For Text8(2) and Text8(3) it changes a decimal
    ''' comma to a point and drops the first three characters. It then compares Val of what is left
    ''' with the stored maximum. For example, "Sw:0,25" gives 0.25. Each text must have at least
    ''' three characters, or Strings.Right receives a negative length.
    ''' </summary>
    Private Sub sub_3985()
        Dim ii%, s11$
        s11$ = Text8(2).Text
        ii% = InStr(1, s11$, ",", CompareMethod.Text)
        ' Val reads only a point as the decimal separator, so "0,25" would give 0 without this
        ' replacement.
        If ii% > 0 Then s11$ = Strings.Left(s11$, ii% - 1) & "." & Strings.Right(s11$, Len(s11$) - ii%)
        ' The texts "Sw>Swmax" and "Sw>30см" never become the stored maximum for Text8(2).
        If jkskw1! < Val(Strings.Right(s11$, Len(s11$) - 3)) And Text8(2).Text <> "Sw>Swmax" And Text8(2).Text <> "Sw>30см" Then
            skskw1$ = Text8(2).Text
            jkskw1! = Val(Strings.Right(s11$, Len(s11$) - 3))
        End If

        s11$ = Text8(3).Text
        ii% = InStr(1, s11$, ",", CompareMethod.Text)
        If ii% > 0 Then s11$ = Strings.Left(s11$, ii% - 1) & "." & Strings.Right(s11$, Len(s11$) - ii%)
        If jkskw! < Val(Strings.Right(s11$, Len(s11$) - 3)) Then
            skskw$ = Text8(3).Text
            jkskw! = Val(Strings.Right(s11$, Len(s11$) - 3))
        End If
    End Sub
    ''' <summary>
    ''' Right-support load case. It walks the rows of MS6 from row 1 to Rows-2, so row 0 and the
    ''' last row are never used as loads. A row is skipped when jj46_ leaves ijj45 = 1. The first
    ''' row that is not skipped is calculated, and then GoTo po leaves the loop, so one call
    ''' calculates at most one row.
    ''' </summary>
    Private Sub q_q1()
        Dim kvard#, foc$
        Dim ijoko, i As Short
        Op6(0).Checked = True
        ' Rows > 2 means there is at least one load row between the header and the last row, so
        ' the section heading is written only then.
        If MS6.Rows > 2 Then
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & _
                 "***Выполняем расчет на равномерно распределенные на участке силы, приближенные к опоре справа***" & vbCrLf
            End If
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & _
             "***Выполняем расчет на равномерно распределенные на участке силы, приближенные к опоре справа***" & vbCrLf
        End If
        MS6.Col = 1
        For i = 1 To MS6.Rows - 2
            MS6.Col = 1
            MS6.Row = i
            Label13(0).Text = "> Расчет на нагрузку  q" & VB6.Format(i, "0") & " опора справа"
            Label13(0).Refresh()
            ' The progress bar advances once for each row visited and once more for a calculated
            ' row. Pb2.Maximum must allow for this, because a ProgressBar throws when Value goes
            ' past Maximum.
            Pb2.Value = Pb2.Value + 1
            MS6.Col = 2
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & _
             "НАГРУЗКА q" & VB6.Format(i, "0") & " (" & MS6.Text & "т/м)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & _
             "НАГРУЗКА q" & Str(i) & " (" & MS6.Text & "т/м)" & vbCrLf
            ' Example: Text1(0) = 0.5 and Text1(20) = 3 give qh0 = 0.5 - 0.03 = 0.47.
            qh0 = Val(Text1(0).Text) - Val(Text1(20).Text) / 100
            ' ijj45 is cleared first, so a value of 1 after the check can only come from this row.
            ijj45 = 0
            qpril45 = qpril
            jj46_()
            If ijj45 = 1 Then GoTo obr
            MS6.Col = 2
            ' The load is the sum of grid columns 2 and 3. For example, 1.2 and 0.3 give qtrans =
            ' 1.5.
            kvard = Val(MS6.Text)
            MS6.Col = 3
            kvard = kvard + Val(MS6.Text)
            qtrans = kvard
            ' iqtrans is 1 only while risq runs.
            iqtrans = 1
            risq()
            iqtrans = 0
            ' Example: qpril = 2.0 and kvard = 1.5 give "50.0". With qtrans1 = -0.0123, Text1(27)
            ' becomes "50.0/12".
            foc$ = VB6.Format((qpril - kvard) * 100, "0.0")
            ijoko = InStr(1, foc$, ",", CompareMethod.Text)
            If ijoko > 0 Then foc$ = Strings.Left(foc$, ijoko - 1) & "." & Strings.Right(foc$, Len(foc$) - ijoko)
            Text1(27).Text = foc$ & "/" & VB6.Format(Math.Abs(qtrans1 * 1000#), "0")
            ' When qtrans1 > 0, the texts of Text1(20) and Text1(25) are swapped through TextBox39
            ' for the calculation. The same test after the calculation swaps them back.
            If qtrans1 > 0 Then
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
            End If
            qsw1 = 0
            qpri3 = qpri2
            Pb2.Value = Pb2.Value + 1
            ' irejrpl and kazk are 1 only for the duration of this cmdrasch_Click call.
            irejrpl = 1
            kazk = 1
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            kazk = 0
            irejrpl = 0
            If qtrans1 > 0 Then
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
            End If
            ' A red Text5 background (OLE &HFF) ends the routine without recording this row.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo po
            ' Keeps the largest qsw1 in qsw2_trans together with its label, qh0, the side and iqsw
            ' = 1000 + row. For example, row 2 gives iqsw = 1002.
            If qsw2_trans < qsw1 Then sqsw$ = Text1(27).Text : qsw2_trans = qsw1 : qswh0 = qh0 : sqsws$ = "справа" : iqsw = 1000 + i
            sub_3985()
            qtrans = 0
            qcmb1 = 0
            GoTo po
obr:
        Next i
po:
    End Sub

    ''' <summary>
    ''' Left-support version of q_q1. It skips rows whose column 2 is zero and uses jj45_ for the
    ''' skip test. It takes the load from column 2 only, labels Text1(27) with that load times 100
    ''' and records the side as "слева". Like q_q1, it stops after the first calculated row.
    ''' </summary>
    Private Sub q_q()
        Dim kvard#, foc$
        Dim ijoko, i As Short
        Op6(0).Checked = True
        If MS6.Rows > 2 Then
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & _
                "***Выполняем расчет на равномерно распределенные на участке силы, приближенные к опоре слева***" & vbCrLf
            End If
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & _
             "***Выполняем расчет на равномерно распределенные на участке силы, приближенные к опоре слева***" & vbCrLf
        End If
        MS6.Col = 1
        For i = 1 To MS6.Rows - 2
            MS6.Col = 1
            MS6.Row = i
            Label13(0).Text = "> Расчет на нагрузку  q" & VB6.Format(i, "0") & " опора слева"
            Label13(0).Refresh()
            Pb2.Value = Pb2.Value + 1
            MS6.Col = 2
            If Val(MS6.Text) = 0 Then GoTo obr
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & _
             "НАГРУЗКА q" & VB6.Format(i, "0") & " (" & MS6.Text & "т/м)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & _
             "НАГРУЗКА q" & Str(i) & " (" & MS6.Text & "т/м)" & vbCrLf
            qh0 = Val(Text1(0).Text) - Val(Text1(20).Text) / 100
            ijj45 = 0
            qpril45 = qpril
            jj45_() '-, если Qq<=0
            If ijj45 = 1 Then GoTo obr
            MS6.Col = 2
            kvard = Val(MS6.Text)
            qtrans = kvard
            iqtrans = 1
            risq()
            iqtrans = 0
            ' Example: kvard = 1.5 gives "150.0" before the "/" and the rounded qtrans1 value.
            foc$ = VB6.Format(kvard * 100, "0.0")
            ijoko = InStr(1, foc$, ",", CompareMethod.Text)
            If ijoko > 0 Then foc$ = Strings.Left(foc$, ijoko - 1) & "." & Strings.Right(foc$, Len(foc$) - ijoko)
            Text1(27).Text = foc$ & "/" & VB6.Format(Math.Abs(qtrans1 * 1000#), "0")
            If qtrans1 > 0 Then
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
            End If
            qsw1 = 0
            qpri3 = qpri2
            Pb2.Value = Pb2.Value + 1
            irejrpl = 1
            kazk = 1
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            kazk = 0
            irejrpl = 0
            If qtrans1 > 0 Then
                TextBox39.Text = Text1(20).Text
                Text1(20).Text = Text1(25).Text
                Text1(25).Text = TextBox39.Text
            End If
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo po
            If qsw2_trans < qsw1 Then sqsw$ = Text1(27).Text : qsw2_trans = qsw1 _
             : qswh0 = qh0 : sqsws$ = "слева" : iqsw = 1000 + i
            sub_3985()
            qtrans = 0
            qcmb1 = 0
            GoTo po
obr:
        Next i
po:
    End Sub
    ''' <summary>
    ''' Applies the larger of the number shown in Text8(0) and s80_$ to that box, and does the same
    ''' for Text8(1) and s81_$. It colours each box green up to 0.9, yellow above 0.9 up to 1 and
    ''' red above 1, then rewrites it as "Ma:" or "Mb:" with two decimals. For example, "Ma:0,85"
    ''' with s80_$ = "0.95" gives 0.95, shown yellow.
    ''' </summary>
    Private Sub kfc()
        Dim ijoko As Short, skskw$
        ' The comma fix is applied to the copies s80$ and s81$, so s80_$ and s81_$ keep their
        ' original text.
        s80$ = s80_$
        s81$ = s81_$
        ijoko = InStr(1, s80$, ",", CompareMethod.Text)
        If ijoko > 0 Then s80$ = Strings.Left(s80$, ijoko - 1) & "." & Strings.Right(s80$, Len(s80$) - ijoko)
        skskw = Text8(0).Text
        ijoko = InStr(1, skskw, ",", CompareMethod.Text)
        If ijoko > 0 Then skskw = Strings.Left(skskw, ijoko - 1) & "." & Strings.Right(skskw, Len(skskw) - ijoko)
        ' Drops the three-character prefix such as "Ma:". The box text must have at least three
        ' characters.
        skskw = Strings.Right(skskw, Len(skskw) - 3)
        If Val(s80$) > Val(skskw) Then skskw = s80$
        If Val(skskw) <= 0.9 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
        If Val(skskw) > 0.9 And Val(skskw) <= 1 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
        If Val(skskw) > 1 Then Text8(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Text8(0).Text = "Ma:" & VB6.Format(Val(skskw), "0.00")
        ijoko = InStr(1, s81$, ",", CompareMethod.Text)
        If ijoko > 0 Then s81$ = Strings.Left(s81$, ijoko - 1) & "." & Strings.Right(s81$, Len(s81$) - ijoko)
        skskw = Text8(1).Text
        ijoko = InStr(1, skskw, ",", CompareMethod.Text)
        If ijoko > 0 Then skskw = Strings.Left(skskw, ijoko - 1) & "." & Strings.Right(skskw, Len(skskw) - ijoko)
        skskw = Strings.Right(skskw, Len(skskw) - 3)
        If Val(s81$) > Val(skskw) Then skskw = s81$
        If Val(skskw) <= 0.9 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
        If Val(skskw) > 0.9 And Val(skskw) <= 1 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
        If Val(skskw) > 1 Then Text8(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Text8(1).Text = "Mb:" & VB6.Format(Val(skskw), "0.00")
    End Sub
    ''' <summary>
    ''' Resets the result boxes to the background colours of Text7(30) to Text7(34). The last box is
    ''' reached through the field _Text7_34, not through the array.
    ''' </summary>
    Private Sub tete()
        Text8(0).BackColor = Text7(30).BackColor
        Text8(1).BackColor = Text7(31).BackColor
        Text23.BackColor = Text7(32).BackColor
        Text24.BackColor = Text7(33).BackColor
        Text25.BackColor = _Text7_34.BackColor
    End Sub
    ''' <summary>
    ''' Runs the Command1 handler, then switches the form to the span-calculation button by hiding
    ''' Combo1(1), Command1, Image1 and cmdrasch(1).
    ''' </summary>
    Private Sub cmd56()
        Command1_Click(Command1, New System.EventArgs())
        Combo1(1).Visible = False
        Command1.Visible = False
        Image1.Visible = False
        rasch_prolet.Visible = True
        cmdrasch(1).Visible = False
    End Sub

    ''' <summary>
    ''' Brings back both calculation buttons and enables the inputs, and hides cmd2 itself.
    ''' </summary>
    Private Sub cmd2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        cmdrasch(1).Visible = True
        cmdrasch(0).Visible = True
        cmd2.Visible = False
        Combo1(1).Enabled = True
        Command7.Enabled = True
        ere.Enabled = True
    End Sub

    ''' <summary>
    ''' Checks the input and then runs the main calculation. The ElseIf chain means only the first
    ''' failed check shows its message, and in that case nothing is calculated. When a check fails,
    ''' kpod changes only if it was 1, to -1. Judging by the messages, kchr = -1 or kchs = -1 means
    ''' no lower or upper bar diameter was given.
    ''' </summary>
    Private Sub ivnivn()
        If errtg.Checked = True And Not (kchr = kchs) And hkdj.Checked = True Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N <> 0 для расчета элементов в режиме проверки необходимо задавать равные диаметры верхней и нижней арматуры или отменить учет сжатой арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf errtg.Checked = True And kchr = -1 Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N <> 0 для расчета элементов в режиме проверки необходимо задавать диаметры нижней (растянутой) арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf errtg.Checked = True And kchs = -1 And hkdj.Checked = True Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N <> 0 для расчета элементов в режиме проверки необходимо задавать диаметры верхней (сжатой) арматуры или отменить учет сжатой арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf errtg.Checked = True And Not (Val(ksst.Text) = Val(krst.Text)) And hkdj.Checked = True Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N <> 0 для расчета элементов в режиме проверки необходимо задавать равное количество стержней верхней и нежней арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf errtg.Checked = True And (Val(ksst.Text) = 0 Or Val(krst.Text) = 0) Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N <> 0 для расчета элементов в режиме проверки необходимо задать количество стержней арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf errtg.Checked = True And (kchr = -1 Or kchs = -1) And Val(Text1(8).Text) < 0 Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N < 0 для расчета элементов в режиме проверки необходимо задавать диаметры нижней (растянутой) и верхней менее растянутой арматуры.", vbExclamation, "Расчет на усилия")
        ElseIf Val(Text1(8).Text) < 0 And hkdj.Checked = False Then
            If kpod = 1 Then kpod = -1
            MsgBox("При N < 0 разрешите установку сжатой (менее растянутой) арматуры.", vbExclamation, "Расчет на усилия")
        Else
            Dim ii, iiii, isog As Short
            isttt = 0
            kpapvn = 0
            izgib = 0
            kwall = 1
            kcom = 1
            ' Example: Text1(8) = 0.25 gives qdsvn = 250. qdsvl is Text1(2) times 100.
            qdsvn = Val(Text1(8).Text) * 1000 'расчет на сирину раскр.трещ.
            qkdsvn = Val(Text1(10).Text)
            ksvog = 5
            ks77 = 0
            krpvn = 0
            qdsvl = Val(Text1(2).Text) * 100
            ' In check mode the bar size comes from kchr and ergr_Click is run. isog records what
            ' to undo at the end: 1 means errtg only, 2 means hkdj was checked too.
            If errtg.Checked = True Then
                isog = 1
                ks77 = 1
                ksvog = kchr
                ergr_Click(ergr, New System.EventArgs())
                If hkdj.Checked = True Then isog = 2
            End If
' Loop target: each pass resets ksvpl from ksvog and clears ssvayaf and qsvon before it calculates
' again.
asd1234:
            ksvpl = ksvog
            ssvayaf = ""
            qsvon = 0
            ivn1 = 1
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            ivn1 = 0
            ' The crack step needs kwall1 other than 0 or Command = "svaya", mnvrprt checked and
            ' ksvpl1 other than -333.
            If (kwall1 <> 0 Or Command = "svaya") And mnvrprt.Checked = True And ksvpl1 <> -333 Then
                If ks77 = 1 Then
                    jnnj()
                    ' Example: ksvpl = 16 gives qrdv = qrdn = 1.6.
                    qrdv = ksvpl / 10
                    qrdn = ksvpl / 10
                    qrkv = ksvpl1
                    qrkn = ksvpl1
                    kot = 1
                End If
                If ks77 = 0 And hkdj.Checked = True Then qrkv = qrkn : qrdv = qrdn : qrshv1 = qrshn1
                If qrkn > 0 Then
                    If hkdj.Checked = False Then qrkv = 0
                    rastre()
                ElseIf Val(krst.Text) <> 0 Then
                    qrkn = Val(krst.Text)
                    qrkv = qrkn
                    If qrdn > 0 Then rastre()
                    qrkn = 0
                    qrkv = 0
                End If
            End If
            ' Another pass runs while kpapvn > 1 and qrkn > 0. The loop ends only when the
            ' calculation or rastre changes one of these values.
            If kpapvn > 1 And qrkn > 0 Then GoTo asd1234
            ' The drawing step runs only when dfr is checked and Text5 is not red.
            If Not dfr.Checked And System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& Then
                'эпюра М--------
            ElseIf System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& Then
                If hkdj.Checked = True Then
                    qrkv = qrkn
                    qrshv1 = qrshn1
                    qrdv = qrdn
                Else
                    qrkv = 0
                End If
                ' krzv is held at 0 while ris draws and is then set back to 1.
                If krzv = 1 Then
                    krzv = 0
                    If kpod = 0 Or nnn.Checked = True Then ris()
                    krzv = 1
                Else
                    If kpod = 0 Or nnn.Checked = True Then ris()
                End If
            End If
            ' Text8(4) starts red. It shows "N:!" when qsvon = -1, when ssvaya is "!" or when
            ' ssvayaf is empty. Otherwise it turns green up to 0.9 or yellow up to 1, and stays
            ' red above 1.
            Text8(4).BackColor = Color.Red
            Text8(4).Text = "N:" & VB6.Format(qsvon, "0.0#")
            If qsvon = -1 Or ssvaya = "!" Or ssvayaf = "" Then
                Text8(4).Text = "N:!"
            Else
                If qsvon <= 0.9 Then Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                If qsvon > 0.9 And qsvon <= 1 Then Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
            End If
            ' When the box is not red, the larger value ssvaya/ssvayaf replaces qsvon, with the
            ' same colours. The test Val(ssvayaf) <> 0 prevents division by zero. For example,
            ' "45" and "50" give 0.9, shown green.
            If ssvayaf = "" Then
            ElseIf Val(ssvayaf) <> 0 And System.Drawing.ColorTranslator.ToOle(Text8(4).BackColor) <> System.Drawing.ColorTranslator.ToOle(Color.Red) And Val(ssvaya) / Val(ssvayaf) > qsvon Then
                Text8(4).Text = "N:" & VB6.Format(Val(ssvaya) / Val(ssvayaf), "0.0#")
                If Val(ssvaya) / Val(ssvayaf) <= 0.9 Then Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                If Val(ssvaya) / Val(ssvayaf) > 0.9 And Val(ssvaya) / Val(ssvayaf) <= 1 Then Text8(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                If Val(ssvaya) / Val(ssvayaf) > 1 Then Text8(4).BackColor = Color.Red
            End If
            Command3_Click(Command3, New System.EventArgs())
            If isog = 0 And hkdj.Checked = True Then kchs = kchr
            ' Clicks errtg again and, if isog was 1, also resets kchs and clicks hkdj. It then
            ' restores kchr and the option button to the size saved in ksvog.
            If isog > 0 Then
                errtg_Click(errtg, New System.EventArgs())
                If isog = 1 Then
                    kchs = -1
                    hkdj_Click(hkdj, New System.EventArgs())
                End If
                isog = 0
                kchr = ksvog
                Option3(ksvog).Checked = True
                If hkdj.Checked = True Then kchs = ksvog
            End If
            ' Each pass replaces one occurrence of "< 25+d" with "< 50+d". Right(len - iiii - 5)
            ' keeps the text that follows the six-character pattern, and later passes find any
            ' further occurrences.
            For ii = 1 To Len(Text4.Text)
                iiii = InStr(ii, Text4.Text, "< 25+d")
                If iiii > 0 Then Text4.Text = Strings.Left(Text4.Text, iiii - 1) & "< 50+d" & Strings.Right(Text4.Text, Len(Text4.Text) - iiii - 5)
                iiii = iiii + 1
            Next ii
            If hkdj.Checked Then
                ssj1 = Text3.Text
                ssj2 = Text4.Text
                ssj3 = Text6.Text
            End If
            ' The flags set before the calculation are cleared here, so later runs start from
            ' zero.
            kwall = 0
            ivn = 0
            kwall1 = 0
            kcom = 0
            qdsvn = 0
        End If
    End Sub

End Class
End Namespace
