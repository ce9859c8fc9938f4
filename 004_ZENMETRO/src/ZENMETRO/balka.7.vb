' Runs the full bending and shear design of the element behind the cmd1 button, and leaves the
' form's inputs as the user set them. First it makes one or two moment passes through
' cmdrasch_Click, for the negative and the positive moment, and then a final strength check on the
' governing moment. Then it makes a shear pass for each concentrated force and for the sections at
' fixed multiples of h0 on both supports, plus one for the averaged distributed load, and keeps
' the governing result for a final shear pass. Every pass takes its inputs staged in Text1 fields
' and shared module fields, and a red Text5 background afterwards signals failure. Snapshots taken
' on entry and at the start of the shear section are written back at labels 555 and 56, so any
' field a pass changes must be saved before it and restored there.
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Namespace ZENMETRO
    Partial Friend Class balka
        Inherits System.Windows.Forms.Form
        ''' <summary>
        ''' Labels 927 and 928 are loop-back points: the moment section is entered again when the
        ''' crack or deflection indicators turn red, so anything it reads must be reset there. Label
        ''' 405 starts the shear section, label 555 restores the reinforcement snapshot and label 56
        ''' restores the user's inputs. A runtime error after On Error goes to label 930.
        ''' </summary>
        Private Sub cmd1_Click()
            Dim ipt As Short
            Dim qmb As Double
            Dim s_t, oo1, s91r, s92r, s93r As String
            ' ichhkkk is cleared, then checkkk runs. If ichhkkk is 1 afterwards, the handler ends
            ' before any control has changed.
            ichhkkk = 0
            checkkk()
            If ichhkkk = 1 Then
                Exit Sub
            End If
            ' The kpaptr flags are set before Command1_Click runs. kpaptr1 is cleared again in the
            ' closing section at label 56.
            kpaptr = 0
            kpaptr1 = 1
            Command1_Click(Command1, New System.EventArgs())
            Dim ii, dfr1, dfr2, dfr3, dfr4, trsch, ipz, iqsw_, ick1, ikvt, ikvv1, ikvn1, ikvv2, ikvn2 As Short
            Dim qlev, qprav, ickv1, ickv2, ickv3, ickv4, ickv5, ickv6, qnt, qpt, qst, qswmax As Double
            Dim qdv, qkv, qdn, qkn, qshv1, qshn1 As Double, stdop As String
            Dim vnime, s11, s12 As String
            Dim yy1 As String, yy2 As String, yy3 As String, yy4 As String
            Dim s91, s92, s93, s91m, s92m, s93m As String
            Dim rr1, rr2, rr3, rr11, rr12, rr13 As String
            Dim qqqsws, qqqsws_0, qqqsw0, qqqsw1, qqqsw2 As String
            ' These fields are overwritten by the passes and written back at label 56: Text1(16),
            ' Text1(17), Text1(26), Text1(27), Text1(28) and shh. A new field that the passes
            ' change needs a matching save here.
            vnime = "" : s11 = Text1(17).Text : s12 = Text1(16).Text
            yy1 = Text1(26).Text
            yy2 = Text1(27).Text
            yy3 = Text1(28).Text
            yy4 = shh.Text
            ' CShort of a Boolean gives -1 for True and 0 for False, so later tests compare these
            ' copies with -1. For example, a checked dfr gives dfr1 = -1.
            dfr1 = CShort(dfr.Checked) : dfr2 = CShort(efr.Checked) : dfr3 = CShort(Op6(0).Checked) : dfr4 = CShort(Op6(1).Checked)
            trsch = CShort(mnvrprt.Checked)
            i105 = CShort(mn_progib(0).Checked)
928:
            ' The deflection moment data and the bar counts qrkn and qrkv are zeroed, so a rerun
            ' entered through label 928 starts from the same state as the first run.
            qmmx = 0# : qmmx1 = 0# : qmmx11 = 0#
            dddlll()
            qrkn = 0# : qrkv = 0#
            ' From here on, any runtime error jumps to label 930, shows the generic error message
            ' and ends the handler without the restores at labels 555 and 56.
            On Error GoTo 930
            ' The gray background marks Text5 as not failed. Every pass below tests Text5 for the
            ' red OLE value &HFF& as its failure signal, so this reset must come before the first
            ' pass.
            Text5.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
            ksdhf()
            ' The message says both calculations are switched off by the user. The exit leaves all
            ' inputs untouched.
            If dfr1 = 0 And dfr2 = 0 Then MsgBox("Расчет на поперечную силу и момент отключены пользователем !", MsgBoxStyle.Information, "Расчет") : Exit Sub
            keeer = 0
            Text5.Text = ""
            krnss = 1
            Text1(2).Visible = True
            ' With the moment box off, the progress bar is set to 3 and control goes straight to
            ' the shear section at label 405.
            If dfr1 = 0 Then
                Pb2.Value = 3
                GoTo 405
            End If
            ' The shear box, mnvrprt and mn_progib(0) are unchecked, so the moment passes run
            ' without them. Their original states, held in dfr2, trsch and i105, are put back at
            ' label 56.
            efr.CheckState = System.Windows.Forms.CheckState.Unchecked : mnvrprt.CheckState = System.Windows.Forms.CheckState.Unchecked : mn_progib(0).CheckState = System.Windows.Forms.CheckState.Unchecked
927:
            ' Moments whose magnitude times 100000 is below 1 count as zero. For example, 0.000004
            ' gives 0.4 and becomes 0. A zero qrmmax1 or qrmmax3 later means that moment sign is
            ' absent.
            If Math.Abs(qrmmax1) * 100000 < 1 Then qrmmax1 = 0
            If Math.Abs(qrmmax3) * 100000 < 1 Then qrmmax3 = 0
            ' A nonzero qrmmax1 is handled first, as the negative moment. Otherwise qrmmax3 is
            ' used, as the positive moment.
            If Math.Abs(qrmmax1) > 0 Then
                ' Text1(17) gets the moment magnitude times 100000, and Text1(28) gets the ratio
                ' (M - qrmmaxcrc3)/M. For qrmmax1 = -0.12 and qrmmaxcrc1 = 3000, Text1(17) is
                ' 12000 and Text1(28) is 0.75. Replace turns a decimal comma into a point so that
                ' Val can read the text back.
                itrm = 1 : Text1(17).Text = VB6.Format((Math.Abs(qrmmax1) * 100000), "0") : qrmmaxcrc3 = qrmmaxcrc1
                Text1(28).Text = VB.Replace(VB6.Format((Val(Text1(17).Text) - qrmmaxcrc3) / Val(Text1(17).Text), "0.0##############"), ",", ".") : stdop = Text1(28).Text
                ' A ratio of zero is replaced by 0.00000001, so Text1(28) never reads as zero in
                ' later steps.
                If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                ' When mnvrprt was checked on entry, the moment value and the ratio text are kept
                ' in qmb and s_t for the deflection step that runs when one face has no bars.
                If trsch = -1 Then stdop = Text1(28).Text : qmb = VB6.Format((Math.Abs(qrmmax1) * 100000), "0") : s_t = Text1(28).Text
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на отрицательный момент***" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на отрицательный момент***" & vbCrLf
                ' krpsh = 1 and obmen set up the negative-moment pass. krpsh is cleared again
                ' right after the pass.
                krpsh = 1 : obmen()
                Label13(0).Text = "> Расчет на отрицательный момент " & vnime : Label13(0).Refresh()
            Else
                ' Same staging for the positive moment. Here s_t is copied from Text1(28) before
                ' the ratio is recomputed, so it holds the ratio text that was there before.
                itrm = 2 : Text1(17).Text = VB6.Format(qrmmax3 * 100000, "0")
                If trsch = -1 Then qmb = VB6.Format(qrmmax3 * 100000, "0") : s_t = Text1(28).Text
                qrmmaxcrc3 = qrmmaxcrc2
                Text1(28).Text = VB.Replace(VB6.Format((Val(Text1(17).Text) - qrmmaxcrc3) / Val(Text1(17).Text), "0.0##############"), ",", ".")
                If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на плюсовой момент***" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на плюсовой момент***" & vbCrLf
                Label13(0).Text = "> Расчет на плюсовой момент " & vnime : Label13(0).Refresh()
            End If
            ' kchzs stays 1 during the moment and shear passes and is cleared at label 56. qrx10
            ' starts at zero and is handed back to qrx in the closing section.
            kchzs = 1 : qrx10 = 0
            ' When only one moment sign exists, this pass is the only moment pass. mnvrprt is
            ' turned on for it, and mn_progib(0) too if it was checked on entry.
            If (qrmmax1 = 0 Or qrmmax3 = 0) And trsch = -1 Then mnvrprt.CheckState = System.Windows.Forms.CheckState.Checked : If i105 = -1 Then mn_progib(0).CheckState = System.Windows.Forms.CheckState.Checked
            cmdrasch_Click(cmdrasch(1), New System.EventArgs())
            ' Loops back to label 927 under these conditions: one moment sign is zero, mnvrprt was
            ' on, Text23 or Text24 is red (or Text25 is red with hrthdcd checked, because And
            ' binds tighter than Or), the pass did not fail and ergr is checked. The report is
            ' reset to sfrm3 first.
            If (qrmmax1 = 0 Or qrmmax3 = 0) And trsch = -1 And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HFF& Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = &HFF& Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = &HFF& And hrthdcd.Checked) And ((System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& And kpod = 0) Or (itext5 = 0 And kpod = 1)) And ergr.Checked Then
                Text5.Text = ""
                Form3.R1.Text = sfrm3
                GoTo 927
            End If
            krpsh = 0
            ' After a failed pass or with kprov = 1, obmen undoes the negative-moment exchange and
            ' shear starts. A missing sign also leads to shear: with no negative moment, qrx is
            ' kept in qrx10; with no positive moment, uwuye runs first.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then
                If Math.Abs(qrmmax1) > 0 Then obmen()
                GoTo 405
            End If
            If qrmmax1 = 0 Then qrx10 = qrx : GoTo 405
            If qrmmax3 = 0 Then
                uwuye()
                GoTo 405
            End If
            ' Both moment signs exist, so the first result is kept and the other sign is computed
            ' next. Saved for a possible reinstatement: the Text3, Text4 and Text6 captions after
            ' Command3_Click and Command5_Click, the bar codes kchs and kchr, and the diameter,
            ' count and spacing of both faces.
            mnvrprt.CheckState = System.Windows.Forms.CheckState.Unchecked
            Command3_Click(Command3, New System.EventArgs()) : s91 = Text3.Text : s92 = Text4.Text : s93 = Text6.Text
            Command5_Click(Command5, New System.EventArgs()) : s91m = Text3.Text : s92m = Text4.Text : s93m = Text6.Text
            ikvv1 = Module1.kchs : ikvn1 = Module1.kchr : ickv1 = qrdv : ickv2 = qrkv : ickv3 = qrshv1
            ickv4 = qrdn : ickv5 = qrkn : ickv6 = qrshn1
            ' Stages the sign not done in the first pass: positive after a negative first pass,
            ' otherwise negative with krpsh = 1.
            If Math.Abs(qrmmax1) > 0 Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на плюсовой момент***" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на плюсовой момент***" & vbCrLf
                itrm = 2 : Text1(17).Text = VB6.Format(qrmmax3 * 100000, "0")
                qrmmaxcrc3 = qrmmaxcrc2
                Text1(28).Text = VB.Replace(VB6.Format((Val(Text1(17).Text) - qrmmaxcrc3) / Val(Text1(17).Text), "0.0##############"), ",", ".")
                If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                Label13(0).Text = "> Расчет на плюсовой момент " & vnime : Label13(0).Refresh() : Pb2.Value = 2
            Else
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на отрицательный момент***" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на отрицательный момент***" & vbCrLf
                itrm = 1 : Text1(17).Text = VB6.Format((Math.Abs(qrmmax1) * 100000), "0")
                qrmmaxcrc3 = qrmmaxcrc1
                Text1(28).Text = VB.Replace(VB6.Format((Val(Text1(17).Text) - qrmmaxcrc3) / Val(Text1(17).Text), "0.0##############"), ",", ".")
                If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                Label13(0).Text = "> Расчет на отрицательный момент " & vnime : Label13(0).Refresh() : Pb2.Value = 2
                krpsh = 1
            End If
            ' Text8(0) and Text8(1) are kept without their first three characters. VB.Right throws
            ' if a text is shorter than three characters, and the error handler catches it.
            s80 = Text8(0).Text
            s81 = Text8(1).Text
            s80 = VB.Right(s80, Len(s80) - 3)
            s81 = VB.Right(s81, Len(s81) - 3)
            ' sarz is "yes" only while krst, ksst, shp1 and shp hold preset values. The restore
            ' after label 566 puts their saved texts back and clears it.
            sarz = ""
            ' Applies when arz and ergr are checked and the top count ksst is 0, which its caption
            ' calls arbitrary. Both count fields are preset to the first pass's count qrkn and
            ' both spacing fields to qrshn1, each followed by its caption. For example, qrkn = 3
            ' writes 3 and the caption.
            If arz.Checked And Val(ksst.Text) = 0 And ergr.Checked Then
                sarz = "yes"
                sarz1 = krst.Text
                sarz2 = ksst.Text
                sarz3 = shp1.Text
                sarz4 = shp.Text
                shp1.Text = VB6.Format(qrshn1, "0") + " - Шаг верхней арматуры,мм (0-произвольно)"
                shp.Text = VB6.Format(qrshn1, "0") + " - Шаг нижней арматуры,мм (0-произвольно)"
                ksst.Text = VB6.Format(qrkn, "0") + " - Количество верхних стержней (0-произвольно)"
                krst.Text = VB6.Format(qrkn, "0") + " - Количество нижних стержней (0-произвольно)"
            End If
            ' With ergr checked, both bar codes become -1 before obmen. Both branches call obmen
            ' before the second pass.
            If ergr.Checked Then
                Module1.kchs = -1
                Module1.kchr = -1
                obmen()
            Else
                obmen()
            End If
            cmdrasch_Click(cmdrasch(1), New System.EventArgs())
            krpsh = 0
            ' A failed second pass skips the comparison with the first result and goes to label
            ' 566.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 566
            ' If the new top face's diameter times count is below the first pass's bottom face,
            ' the first-pass bottom values and captions go onto the top face. For example, 1.2 × 2
            ' = 2.4 is below 1.4 × 2 = 2.8. kop3 = 1 is held around the Option3 change.
            If qrdv * qrkv < ickv4 * ickv5 Then
                Module1.sys9 = Module1.sys8 : Command5_Click(Command5, New System.EventArgs()) : Text3.Text = s91 : Text4.Text = s92 : Text6.Text = s93 : Module1.kchs = ikvn1 : qrdv = ickv4 : qrkv = ickv5 : qrshv1 = ickv6 : Option6.Checked = True
                kop3 = 1 : Option3(Module1.kchs).Checked = True : kop3 = 0
            End If
            ' Mirror test for the bottom face against the first pass's top values, with the
            ' matching captions and the Command3 side.
            If qrdn * qrkn < ickv1 * ickv2 Then
                Command3_Click(Command3, New System.EventArgs()) : Text3.Text = s91m : Text4.Text = s92m : Text6.Text = s93m : Module1.kchr = ikvv1 : qrdn = ickv1 : qrkn = ickv2 : qrshn1 = ickv3 : Option6.Checked = True
                kop3 = 1 : Option3(Module1.kchr).Checked = True : kop3 = 0
            End If
566:
            ' After a negative first pass, only the preset texts are restored, and crosswise: krst
            ' gets ksst's saved text. Otherwise the top and bottom values are exchanged back (bar
            ' codes, diameters, counts, spacings) and the texts restored straight.
            If Math.Abs(qrmmax1) > 0 Then
                If sarz <> "" Then krst.Text = sarz2 : ksst.Text = sarz1 : shp1.Text = sarz4 : shp.Text = sarz3 : sarz = ""
            Else
                obmen() : ikvt = Module1.kchs : Module1.kchs = Module1.kchr : Module1.kchr = ikvt : q = qrdv : qrdv = qrdn : qrdn = q
                q = qrkv : qrkv = qrkn : qrkn = q : q = qrshv1 : qrshv1 = qrshn1 : qrshn1 = q
                If sarz <> "" Then krst.Text = sarz1 : ksst.Text = sarz2 : shp1.Text = sarz3 : shp.Text = sarz4 : sarz = ""
            End If
            ' With mnvrprt on at entry, the deflection data takes the moment of the other sign. If
            ' |qrmmax1| ≥ qrmmax3, for example 0.2 against 0.15, qmmx1 becomes 15000 with the
            ' current ratio; otherwise it takes the negative moment with ratio s_t. In this
            ' one-line If, everything after Else belongs to the Else case.
            If trsch = -1 Then
                qmmx = qm
                If Math.Abs(qrmmax1) >= qrmmax3 Then qmmx1 = qrmmax3 * 100000 : qmmx11 = Val(Text1(28).Text) : qrmmaxcrc3 = qrmmaxcrc2 Else qmmx1 = qrmmax1 * 100000 : qmmx11 = Val(s_t) : qrmmaxcrc3 = qrmmaxcrc1
            End If
            ' The final bars go to the report with the diameter times 10 given in mm. For example,
            ' qrdv = 1.2 prints 12мм.
            If kot = 1 And qrkv <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем верхнюю арматуру диаметром: " & VB6.Format(qrdv * 10, "0") & "мм - " & VB6.Format(qrkv, "0") & "шт." & vbCrLf
            If kot = 1 And qrkn <> 0 Then Form3.R1.Text = Form3.R1.Text & "Окончательно принимаем нижнюю арматуру диаметром: " & VB6.Format(qrdn * 10, "0") & "мм - " & VB6.Format(qrkn, "0") & "шт." & vbCrLf
            ' s80_ and s81_ keep the trimmed Text8 texts before kfc runs.
            s80_ = s80
            s81_ = s81
            kfc()
            ' Final strength check on the larger moment. It runs only when both faces have bars
            ' and Text5 is not red (255 is red as an OLE value).
            If qrkn > 0 And qrkv > 0 And System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> 255 Then
                ' When |qrmmax1| governs, the negative moment is staged again and the faces are
                ' exchanged. Counts and spacings go crosswise into krst, ksst, shp1 and shp, the
                ' bar codes swap, Text1(20) and Text1(25) swap through TextBox39, and obmen_dvut
                ' runs. Current captions and field texts are saved first for the restore after the
                ' check.
                If Math.Abs(qrmmax1) >= qrmmax3 Then
                    itrm = 1 : Text1(17).Text = VB6.Format((Math.Abs(qrmmax1) * 100000), "0")
                    qrmmaxcrc3 = qrmmaxcrc1
                    Text1(28).Text = VB.Replace(VB6.Format((Val(Text1(17).Text) - qrmmaxcrc3) / Val(Text1(17).Text), "0.0##############"), ",", ".")
                    If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                    Command5_Click(Command5, New System.EventArgs()) : s91 = Text3.Text : s92 = Text4.Text : s93 = Text6.Text
                    Command3_Click(Command3, New System.EventArgs()) : s91r = Text3.Text : s92r = Text4.Text : s93r = Text6.Text
                    ikvv1 = Module1.kchs : ikvn1 = Module1.kchr
                    sarz1 = krst.Text : sarz2 = ksst.Text : sarz3 = shp1.Text : sarz4 = shp.Text
                    krst.Text = Str(qrkv)
                    ksst.Text = Str(qrkn)
                    shp1.Text = Str(qrshn1)
                    shp.Text = Str(qrshv1)
                    Module1.kchs = ikvn1 : Module1.kchr = ikvv1
                    TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    obmen_dvut()
                Else
                    ' When the positive moment governs, the fields are filled straight from the
                    ' current face values. Only the bar codes are saved.
                    ikvv1 = Module1.kchs : ikvn1 = Module1.kchr : krst.Text = Str(qrkn) : ksst.Text = Str(qrkv) : shp1.Text = Str(qrshv1) : shp.Text = Str(qrshn1)
                End If
                ' oo1 takes the log text, and a non-empty oo1 starts the restore block below.
                ' kerrtg keeps the errtg state, and ipt is 1 when hkdj was unchecked.
                oo1 = "" : kerrtg = CShort(errtg.Checked) : oo1 = Text5.Text
                If hkdj.CheckState = 0 Then ipt = 1 Else ipt = 0
                ' errtg_Click runs only when errtg is unchecked. A kerrtg of 0 then makes the
                ' restore block call ergr_Click.
                If errtg.CheckState = 0 Then errtg_Click(errtg, New System.EventArgs())
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем окончательную проверку прочности на МАХ момент***" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & "***Итоговая проверка прочности на МАХ момент***" & vbCrLf
                Label13(0).Text = "> Итоговая проверка на момент " & vnime : Label13(0).Refresh() : Pb2.Value = 3
                If trsch = -1 Then mnvrprt.CheckState = System.Windows.Forms.CheckState.Checked : If i105 = -1 Then mn_progib(0).CheckState = System.Windows.Forms.CheckState.Checked
                ' qmmx is cleared so the final pass does not reuse the moment stored for
                ' deflection.
                qmmx = 0
                ' Only the support moment's check runs with the faces exchanged (as modras does).
                If Math.Abs(qrmmax1) >= qrmmax3 Then krpsh = 1
                cmdrasch_Click(cmdrasch(1), New System.EventArgs())
                krpsh = 0
            End If
            ' Restore after the final check. If errtg was off, ergr_Click runs, then hkdj_Click if
            ' hkdj is now checked and was unchecked before, and the saved bar codes return. kerrtg
            ' is 3 afterwards.
            If oo1 <> "" Then
                If kerrtg = 0 Then
                    ergr_Click(ergr, New System.EventArgs())
                    If ipt = 1 And hkdj.Checked Then ipt = 0 : hkdj_Click(hkdj, New System.EventArgs())
                    Module1.kchs = ikvv1 : Module1.kchr = ikvn1
                End If
                kerrtg = 3

                ' Undoes each step of the exchange made for the final check once: bar codes,
                ' captions and texts of both faces, the four preset fields, the
                ' Text1(20)/Text1(25) swap, the face values, then obmen_dvut.
                If Math.Abs(qrmmax1) >= qrmmax3 Then
                    Module1.kchs = ikvv1 : Module1.kchr = ikvn1
                    Command5_Click(Command5, New System.EventArgs()) : Text3.Text = s91 : Text4.Text = s92 : Text6.Text = s93
                    Command3_Click(Command3, New System.EventArgs()) : Text3.Text = s91r
                    Module1.sys9 = Module1.sys8 : Text4.Text = s92r : Text6.Text = s93r : krst.Text = sarz1 : ksst.Text = sarz2 : shp1.Text = sarz3 : shp.Text = sarz4
                    TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    q = qrdv : qrdv = qrdn : qrdn = q : q = qrkv : qrkv = qrkn : qrkn = q : q = qrshv1 : qrshv1 = qrshn1 : qrshn1 = q : obmen_dvut()
                Else
                    krst.Text = sarz1 : ksst.Text = sarz2 : shp1.Text = sarz3 : shp.Text = sarz4
                End If
                ' qh0 is recomputed as qh minus the current Text1(20).
                oo1 = "" : qh0 = qh - Val(Text1(20).Text)
            End If
            ' Deflection step when one face has no bars, mnvrprt was on, Text23 is gray, Text5 is
            ' not red and kpod = 0. itrm names the side with bars. In the negative case the faces
            ' are exchanged and the stored qmb and s_t are staged before rastre, then exchanged
            ' back and qmb cleared.
            If (qrkn = 0 Or qrkv = 0) And trsch = -1 And System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HE0E0E0 And ((System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& And kpod = 0)) Then
                If qrkv = 0 Then itrm = 2
                If qrkn = 0 Then itrm = 1
                qrmmaxcrc3 = qrmmaxcrc2
                If itrm = 1 Then
                    qrmmaxcrc3 = qrmmaxcrc1
                    obmen() : q = qrdv : qrdv = qrdn : qrdn = q : q = qrkv : qrkv = qrkn : qrkn = q : qm = qmb : Text1(28).Text = s_t
                    If Val(Text1(28).Text) = 0 Then Text1(28).Text = "0.00000001"
                End If
                If i105 = -1 Then mn_progib(0).CheckState = System.Windows.Forms.CheckState.Checked
                rastre()
                If itrm = 1 Then q = qrdv : qrdv = qrdn : qrdn = q : q = qrkv : qrkv = qrkn : qrkn = q : qmb = 0 : obmen()
            End If
            ' Rerun trigger covering both moment signs. A red Text23 or Text24 labels the rerun as
            ' a recalculation for cracks; Text25 alone (with hrthdcd) labels it as one for
            ' deflection. Label 928 then zeroes the accumulators before the moment section runs
            ' again.
            If trsch = -1 And (System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HFF& Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = &HFF& Or System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = &HFF& And hrthdcd.Checked) And ((System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& And kpod = 0) Or (itext5 = 0 And kpod = 1)) And ergr.Checked Then
                If System.Drawing.ColorTranslator.ToOle(Text23.BackColor) = &HFF& Or System.Drawing.ColorTranslator.ToOle(Text24.BackColor) = &HFF& Then vnime = "(пересчет по трещине)"
                If System.Drawing.ColorTranslator.ToOle(Text23.BackColor) <> &HFF& And System.Drawing.ColorTranslator.ToOle(Text24.BackColor) <> &HFF& And (System.Drawing.ColorTranslator.ToOle(Text25.BackColor) = &HFF& And hrthdcd.Checked) Then vnime = "(пересчет по прогибу)"
                Form3.R1.Text = sfrm3 : GoTo 928
            End If
405:
            ' Shear section. mnvrprt stays off for every shear pass. With the shear box off,
            ' control goes to label 56.
            mnvrprt.CheckState = System.Windows.Forms.CheckState.Unchecked
            If dfr2 = 0 Then GoTo 56
            '-------------РАСЧЕТ НА ПОПЕРЕЧНУЮ СИЛУ- ПРИБЛИЖЕННЫЕ СИЛЫ СЛЕВА
            spop = " " : If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "***Расчет на поперечную силу***" & vbCrLf
            '-- значения моментов несущей способности сеч максимальных по пролету
            qdv = qrdv : qdn = qrdn : qkv = qrkv : qkn = qrkn : qshv1 = qrshv1 : qshn1 = qrshn1
            ' These copies, together with the face values and texts copied around them, form the
            ' snapshot written back at label 555. Every shear pass overwrites qrkv and qrkn, so
            ' the passes need this restore.
            ikvv2 = Module1.kchs : ikvn2 = Module1.kchr
            Command5_Click(Command5, New System.EventArgs()) : rr1 = Text3.Text : rr2 = Text4.Text : rr3 = Text6.Text
            Command3_Click(Command3, New System.EventArgs()) : rr11 = Text3.Text : rr12 = Text4.Text : rr13 = Text6.Text
            qqqsws_0 = Text8(1).Text : qqqsws = Text8(0).Text
            qqqsw0 = Text23.Text : qqqsw1 = Text24.Text : qqqsw2 = Text25.Text
            ' Colors of Text8(0), Text8(1), Text23, Text24 and Text25 are copied to
            ' Text7(30)–Text7(34) before the shear passes can change them.
            Text7(30).BackColor = Text8(0).BackColor : Text7(31).BackColor = Text8(1).BackColor : Text7(32).BackColor = Text23.BackColor : Text7(33).BackColor = Text24.BackColor : _Text7_34.BackColor = Text25.BackColor
            ' qpril, read from Text1(2), bounds the positions below. With iop9 = 6, positions are
            ' mirrored as qpril minus the position, and C1 offsets of qpril or more are skipped.
            qpril = Val(Text1(2).Text)
            ' The shear passes run with the moment box off and the shear box on. Both are reset
            ' from dfr1 and dfr2 at the end.
            dfr.CheckState = System.Windows.Forms.CheckState.Unchecked
            efr.CheckState = System.Windows.Forms.CheckState.Checked
            '--------Определение опоры, на которой расчет
            If Math.Abs(Module1.qrmax1) >= Math.Abs(Module1.qrmax2) Then
                Text1(16).Text = VB6.Format(Math.Abs(Module1.qrmax1) * 1000, "0")
                ick1 = 1
            Else
                Text1(16).Text = VB6.Format(Math.Abs(Module1.qrmax2) * 1000, "0")
                ick1 = 2
            End If
            ' Pre-scan over force rows 1 to Rows-2 of MS1 and MS2. Text1(26) is raised to the
            ' largest shear magnitude among forces lying between qhh1 and qpril - qhh1, or only
            ' beyond qhh1 when _Toolbar3_Button6 is checked.
            m_clh0()
            MS1.Col = 2 : For ii = 1 To MS1.Rows - 2
                MS2.Row = ii : MS1.Row = ii
                MS2.Col = 0 : qlev = Val(MS2.Text) : MS2.Col = 1 : qprav = Val(MS2.Text)
                ' Shear on the two sides of a force. With opposite signs the magnitudes add and
                ' take the sign of the larger side: 3 and -5 give -8. Otherwise the larger side is
                ' taken: 0 and 5 give 5. On a tie both tests run, so 4 and -4 give 8 and then -8,
                ' and equal values of the same sign give qprav.
                If (Math.Sign(qlev) + Math.Sign(qprav)) = 0 Then
                    qprip = Math.Abs(qlev) + Math.Abs(qprav)
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qprip * Math.Sign(qlev)
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprip * Math.Sign(qprav)
                Else
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qlev
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprav
                End If
                ' With iop9 = 6, positions are measured from the other end. For example, qpril = 6
                ' and position 1.5 give 4.5.
                qst = Val(MS1.Text) : If iop9 = 6 Then qst = qpril - qst
                If _Toolbar3_Button6.Checked = False Then
                    If Math.Abs(qprip) > Val(Text1(26).Text) And qhh1 < qst And qst < qpril - qhh1 Then Text1(26).Text = VB6.Format(Math.Abs(qprip), "0")
                Else
                    If Math.Abs(qprip) > Val(Text1(26).Text) And qhh1 < qst Then Text1(26).Text = VB6.Format(Math.Abs(qprip), "0")
                End If
            Next
            Op6(0).Checked = True
            ' The report line is written only when MS1 has force rows and kot = 1.
            If MS1.Rows > 2 Then If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "***Выполняем расчет на сосредоточенный силы, приближенные к опоре слева***" & vbCrLf
            If MS1.Rows > 2 Then Text5.Text = Text5.Text & vbCrLf & "***Выполняем расчет на сосредоточенный силы, приближенные к опоре слева***" & vbCrLf
            ' qswmax tracks the largest qsw1 over all shear passes. jkskw, jkskw1 and skskw1 feed
            ' the Text8(2) and Text8(3) display at the end.
            qswmax = 0 : jkskw = 0 : jkskw1 = 0 : skskw1 = Text8(2).Text
            For ii = 1 To MS1.Rows - 2

                MS1.Col = 1 : MS1.Row = ii : MS2.Row = ii
                Label13(0).Text = "> Расчет на силу №" & Str(ii) & " опора слева" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "СИЛА №" & Str(ii) & " (" & MS1.Text & "т)" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Сила №" & Str(ii) & " (" & MS1.Text & "т)" & vbCrLf
                ' h0 for the force uses Text1(20) for a positive value and Text1(25) otherwise,
                ' divided by 100. For example, 0.5 - 4/100 = 0.46.
                If Val(MS1.Text) > 0 Then qh0 = Val(Text1(0).Text) - Val(Text1(20).Text) / 100 Else qh0 = Val(Text1(0).Text) - Val(Text1(25).Text) / 100
                MS1.Col = 2 : MS2.Col = 0 : qlev = Val(MS2.Text) : MS2.Col = 1 : qprav = Val(MS2.Text)
                If (Math.Sign(qlev) + Math.Sign(qprav)) = 0 Then
                    qprip = Math.Abs(qlev) + Math.Abs(qprav)
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qprip * Math.Sign(qlev)
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprip * Math.Sign(qprav)
                Else
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qlev
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprav
                End If
                '-------Замена сосредоточенной силы на кратную часть ригеля
                MS1.Col = 2 : ijj45 = 0 : qpril45 = qpril : jj45()
                If ijj45 = 1 Then GoTo 76
                qst = Val(MS1.Text) : If iop9 = 6 Then qst = qpril - qst
                ' Text1(27) gets the position times 100 and the shear magnitude: position 1.2 with
                ' qprip -8 gives 120/8. For negative shear, Text1(20) and Text1(25) are swapped
                ' before the pass and swapped back after it under the same test, so each pair
                ' leaves them unchanged.
                Text1(27).Text = VB6.Format(qst * 100, "0") & "/" & VB6.Format(Math.Abs(qprip), "0") : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                ' qsw1 is cleared so the value read after the pass comes from this pass. qpri3
                ' takes the left-side qpri1, kazk is 1 only during the pass, and both counts
                ' return to the snapshot values qkv and qkn.
                qsw1 = 0 : qpri3 = qpri1 : qcmb1 = 0 : kazk = 1 : qrkv = qkv : qrkn = qkn
                cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                ' A red Text5 or kprov = 1 abandons shear and jumps to the restore at label 555.
                If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then GoTo 555
                ' Keeps the governing case: its Text1(27) text, qsw1, h0, side and index iqsw. The
                ' fixed sections store -1, -2, -3 and -33, and the distributed load stores -4.
                If qswmax < qsw1 Then
                    sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = ii
                End If
                sub_3985()
3986:
                '-------Нагрузка приложена справа от опоры
                Label13(0).Text = "> Расчет на силу №" & Str(ii) & " опора слева - на С1" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
                ' If qcmb1 is still nonzero, a second pass is made at distance C1: qtrans =
                ' qcmb1/100, so 85 gives 0.85. It is skipped once qtrans reaches qpril. risq runs
                ' with iqtrans = 1, and its qtrans1 becomes the shear.
                If qcmb1 <> 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "ПЕРЕСЧЕТ НА ЗНАЧЕНИЕ С1 " & vbCrLf
                    Text5.Text = Text5.Text & vbCrLf & "Пересчет на значение С1" & vbCrLf
                    qtrans = qcmb1 / 100
                    If qtrans >= qpril Then GoTo 88
                    Module1.iqtrans = 1
                    ' The C1 text is formatted with one decimal, and a comma becomes a point: 12,5
                    ' becomes 12.5.
                    risq() : Module1.iqtrans = 0 : stdop = VB6.Format(qcmb1, "0.0") : ipz = InStr(1, stdop, ",", CompareMethod.Text) : If ipz > 0 Then stdop = VB.Left(stdop, ipz - 1) + "." + VB.Right(stdop, Len(stdop) - ipz)
                    Text1(27).Text = stdop & "/" & VB6.Format(Math.Abs(qtrans1 * 1000), "0")
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Значение поперечной силы на расстоянии С1 от опоры Q = " & VB6.Format(Math.Abs(qtrans1) * 1000, "0") & "кг" & vbCrLf
                    ' The swap here tests qtrans1 < 0 on the left side. irejrpl is 1 only during
                    ' the C1 pass.
                    If qtrans1 < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    qsw1 = 0 : qpri3 = qpri1 : irejrpl = 1 : kazk = 1 : qrkv = qkv : qrkn = qkn
                    cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : irejrpl = 0 : If qtrans1 < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
                    If qswmax < qsw1 Then
                        sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = ii
                    End If
                    sub_3985()
3987:
88:                 qtrans = 0 : qcmb1 = 0
                End If
76:
            Next : qrkv = qkv : qrkn = qkn : qsw2_trans = qswmax
            ' Counts are reset after the loop. qswmax is handed to q_q through qsw2_trans and read
            ' back afterwards.
            q_q()
            qswmax = qsw2_trans
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            ' Section at C = h0 from the left support, using qrmaxv1 and qrmaxn1. It is skipped
            ' when both are below 0.001 or MS1 has no force rows.
            Label13(0).Text = "> Расчет сечения с привязкой С=h0 опора слева" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxv1) < 0.001 And Math.Abs(qrmaxn1) < 0.001 Then GoTo 4671
            ' The larger magnitude wins, but a negative qrmaxv1 yields qrmaxn1, and a positive
            ' qrmaxn1 yields qrmaxv1 when that is nonzero. For example, 2 and -3 give -3, and -4
            ' and 1 give 1.
            If Math.Abs(qrmaxv1) >= Math.Abs(qrmaxn1) And qrmaxv1 >= 0 Then qprip = qrmaxv1
            If Math.Abs(qrmaxv1) >= Math.Abs(qrmaxn1) And qrmaxv1 < 0 Then qprip = qrmaxn1
            If Math.Abs(qrmaxn1) >= Math.Abs(qrmaxv1) And qrmaxn1 <= 0 Then qprip = qrmaxn1
            If Math.Abs(qrmaxn1) >= Math.Abs(qrmaxv1) And qrmaxn1 > 0 And qrmaxv1 <> 0 Then qprip = qrmaxv1
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 4671
            ' qhh1 is h0 scaled by 100: 0.5 × 100 - 4 = 46. It uses Text1(20) for positive and
            ' Text1(25) for negative shear.
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            ' Skipped when qhh1/100 lies more than 0.001 beyond qrmmax4 or qrmmax2 (each nonzero
            ' and not qpril), unless _Toolbar3_Button6 or option 6 or 12 is set. For example, qhh1
            ' = 46 and qrmmax4 = 0.4 give 0.46 > 0.401.
            If qhh1 / 100 > qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4671
            If qhh1 / 100 > qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4671
            ' Text1(27) gets the offset and the shear times 1000, for example 46/3000. Negative
            ' shear also swaps Text1(20) and Text1(25), and the swap is undone after the pass.
            If qprip < 0 Then
                Text1(27).Text = Str(Val(Text1(0).Text) * 100 - Val(Text1(25).Text)) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                stdop = Text1(27).Text
            Else
                Text1(27).Text = Str(Val(Text1(0).Text) * 100 - Val(Text1(20).Text)) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                stdop = Text1(27).Text
            End If
            qsw1 = 0 : qpri3 = qpri1
            ' qcmb1 = 1 is set before each fixed-offset section.
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = h0 (опора слева)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = h0 (опора слева)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = -1
            End If
            sub_3985()
3988:
4671:
            ' Same steps at C = 2h0 with qrmaxvhh1 and qrmaxnhh1. The offset is doubled in both
            ' the skip test and Text1(27), so qhh1 = 46 gives 92.
            Label13(0).Text = "> Расчет сечения с привязкой С=2*h0 опора слева" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxvhh1) < 0.001 And Math.Abs(qrmaxnhh1) < 0.001 Then GoTo 4672
            If Math.Abs(qrmaxvhh1) >= Math.Abs(qrmaxnhh1) And qrmaxvhh1 >= 0 Then qprip = qrmaxvhh1
            If Math.Abs(qrmaxvhh1) >= Math.Abs(qrmaxnhh1) And qrmaxvhh1 < 0 Then qprip = qrmaxnhh1
            If Math.Abs(qrmaxnhh1) >= Math.Abs(qrmaxvhh1) And qrmaxnhh1 <= 0 Then qprip = qrmaxnhh1
            If Math.Abs(qrmaxnhh1) >= Math.Abs(qrmaxvhh1) And qrmaxnhh1 > 0 And qrmaxvhh1 <> 0 Then qprip = qrmaxvhh1
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 4672
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If 2 * qhh1 / 100 > qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4672
            If 2 * qhh1 / 100 > qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4672
            If qprip < 0 Then
                Text1(27).Text = Str(2 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(2 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri1 : qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 2*h0 (опора слева)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 2*h0 (опора слева)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = -2
            End If
            sub_3985()
3989:
4672:
            ' When the Command4 caption reads Плита (slab), the 3h0 section is replaced by one at
            ' 2.4h0.
            If Command4.Text = "Плита" Then GoTo 4455
            Label13(0).Text = "> Расчет сечения с привязкой С=3*h0 опора слева" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            ' Section at C = 3h0 with qrmaxvh1 and qrmaxnh1. Early exits go to the distributed
            ' load at label 467.
            If Math.Abs(qrmaxvh1) < 0.001 And Math.Abs(qrmaxnh1) < 0.001 Then GoTo 467
            If Math.Abs(qrmaxvh1) >= Math.Abs(qrmaxnh1) And qrmaxvh1 >= 0 Then qprip = qrmaxvh1
            If Math.Abs(qrmaxvh1) >= Math.Abs(qrmaxnh1) And qrmaxvh1 < 0 Then qprip = qrmaxnh1
            If Math.Abs(qrmaxnh1) >= Math.Abs(qrmaxvh1) And qrmaxnh1 <= 0 Then qprip = qrmaxnh1
            If Math.Abs(qrmaxnh1) >= Math.Abs(qrmaxvh1) And qrmaxnh1 > 0 And qrmaxvh1 <> 0 Then qprip = qrmaxvh1
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 467
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If 3 * qhh1 / 100 > qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 467
            If 3 * qhh1 / 100 > qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 467
            If qprip < 0 Then
                Text1(27).Text = Str(3 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(3 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri1
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 3*h0 (опора слева)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 3*h0 (опора слева)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = -3
            End If
            sub_3985()
3990:
            GoTo 467
4455:
            ' Section at 2.4h0 with qrmaxvhhh1 and qrmaxnhhh1. For example, qhh1 = 46 gives 110.4
            ' in Text1(27).
            Label13(0).Text = "> Расчет сечения с привязкой С=2.4*h0 опора слева" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxvhhh1) < 0.001 And Math.Abs(qrmaxnhhh1) < 0.001 Then GoTo 467
            If Math.Abs(qrmaxvhhh1) >= Math.Abs(qrmaxnhhh1) And qrmaxvhhh1 >= 0 Then qprip = qrmaxvhhh1
            If Math.Abs(qrmaxvhhh1) >= Math.Abs(qrmaxnhhh1) And qrmaxvhhh1 < 0 Then qprip = qrmaxnhhh1
            If Math.Abs(qrmaxnhhh1) >= Math.Abs(qrmaxvhhh1) And qrmaxnhhh1 <= 0 Then qprip = qrmaxnhhh1
            If Math.Abs(qrmaxnhhh1) >= Math.Abs(qrmaxvhhh1) And qrmaxnhhh1 > 0 And qrmaxvhhh1 <> 0 Then qprip = qrmaxvhhh1
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 467
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If 2.4 * qhh1 / 100 > qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 467
            If 2.4 * qhh1 / 100 > qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 467
            If qprip < 0 Then
                Text1(27).Text = Str(2.4 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(2.4 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri1
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 2.4*h0 (опора слева)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 2.4*h0 (опора слева)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Or kprov = 1 Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "слева" : iqsw = -33
            End If
            sub_3985()
3991:
467:
            Label13(0).Text = "> Расчет сечения на распределенную" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            ' qrtqsv sums Text10 and Text100, qnt sums Text14, Text16, Text140 and Text160, and
            ' qpt sums Text1(3) and Text1(7). With usv checked, 2.75 × Text1(0) × Text1(1) is
            ' added to qrtqsv.
            qrtqsv = Val(Text10.Text) + Val(Text100.Text) : qnt = Val(Text14.Text) + Val(Text16.Text) + Val(Text140.Text) + Val(Text160.Text) : qpt = Val(Text1(3).Text) + Val(Text1(7).Text)
            If usv.Checked Then qrtqsv = qrtqsv + 2.75 * Val(Text1(0).Text) * Val(Text1(1).Text)
            iqsw_ = 0
            ' If there are reactions but no qrtqsv or qnt load, both are set to 0.00000001 so the
            ' pass still runs, and iqsw_ = 1 adds a q=0 note to the report. With no load at all,
            ' the pass is skipped to label 94.
            If (Module1.qrmax1 <> 0 Or Module1.qrmax2 <> 0) And qrtqsv = 0 And qnt = 0 Then
                Op6(1).Checked = True : qrtqsv = 0.00000001 : qnt = 0.00000001 : iqsw_ = 1
                Text1(27).Text = "0.00000001"
            Else
                If qrtqsv = 0 And qnt = 0 And qpt = 0 Then GoTo 94
                Op6(1).Checked = True : Text1(27).Text = VB6.Format(qrtqsv * 1000, "0")
            End If
2345:
            qsw1 = 0 : If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ НА РАСПРЕДЕЛЕННУЮ НАГРУЗКУ" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения на распределенную нарузку" & vbCrLf
            ' q1 is Text1(2) × 100 and q2 is three h0. For example, q1 = 600, q2 = 138, qrtqsv =
            ' 1, qnt = 2 and qpt = 0 in the quarter branch: 150 > 138 gives q = 1 + 0.5 × (2 +
            ' 462/600 × 2) ≈ 2.77, shown as 2770.
            q1 = Val(Text1(2).Text) * 100 : q2 = 3 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text)) : q = 0
            ' Applies when there is Text14/Text140 load with toolbar item 3 visible, or qnt is
            ' zero with qpt present; And binds tighter than Or. The half-span test is used with
            ' toolbar buttons 2 and 6 both checked or with option 6 or 12.
            If Val(Text14.Text) + Val(Text140.Text) > 0 And Tb4.Items.Item(3).Visible = True Or qnt = 0 And qpt <> 0 Then
                If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Or Option7(6).Checked Or Option7(12).Checked Then
                    If q1 / 2 > q2 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        q = qrtqsv + 0.5 * q2 / q1 * qnt + (q2 / q1) * qpt
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/2" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/2" & vbCrLf
                        q = qrtqsv + 0.25 * qnt + 0.5 * qpt
                    End If
                Else
                    If q1 / 4 > q2 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + ((q1 - q2) / q1) * qnt) + (q2 / q1) * qpt
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/4" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/4" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + (0.75 * q1 / q1) * qnt) + 0.25 * qpt
                    End If
                End If
            End If
            ' Same averaging for Text16/Text160 load with toolbar item 4 visible. When it applies,
            ' it overwrites any q from the block above.
            If Val(Text16.Text) + Val(Text160.Text) > 0 And Tb4.Items.Item(4).Visible = True Then
                If _Toolbar3_Button2.Checked = True And _Toolbar3_Button6.Checked = True Or Option7(6).Checked Or Option7(12).Checked Then
                    If q1 / 2 > q2 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + ((q1 - q2) / q1) * qnt) + (q2 / q1) * qpt
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/2" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/2" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + (0.5 * q1 / q1) * qnt) + 0.5 * qpt
                    End If
                Else
                    If q1 / 4 > q2 Then
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной 3*h0" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + ((q1 - q2) / q1) * qnt) + (q2 / q1) * qpt
                    Else
                        If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/4" & vbCrLf
                        Text5.Text = Text5.Text & vbCrLf & "Вычисляем усредненную нагрузку на приопорном участке длиной L/4" & vbCrLf
                        q = qrtqsv + 0.5 * (qnt + (0.75 * q1 / q1) * qnt) + 0.25 * qpt
                    End If
                End If
            End If
            ' A zero q leaves Text1(27) as set before.
            If q <> 0 Then
                Text1(27).Text = VB6.Format(q * 1000, "0")
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "qср = " & VB6.Format(q, "0.0##") & " т/м" & vbCrLf
                Text5.Text = Text5.Text & "qср = " & VB6.Format(q, "0.0##") & " т/м" & vbCrLf
            End If
            ' irq is 1 or 2, following ick1, when MS1 or MS6 has rows. It is cleared after the
            ' pass.
            kazk = 1 : irq = 0
            If (MS1.Rows > 2 Or MS6.Rows > 2) And ick1 = 1 Then irq = 1
            If (MS1.Rows > 2 Or MS6.Rows > 2) And ick1 = 2 Then irq = 2
            qrkv = qkv : qrkn = qkn
            If kot = 1 And iqsw_ = 1 Then Form3.R1.Text = Form3.R1.Text & "Значение q=0" & vbCrLf
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : irq = 0
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            ' The distributed case is recorded as iqsw = -4 and leaves sqsws as it was.
            If qswmax < qsw1 Then sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : iqsw = -4
            sub_3985()
3992:
94:
            '-------------------РАСЧЕТ НА ПРИБЛИЖЕННЫЕ СИЛЫ СПРАВА
            If _Toolbar3_Button6.Checked = True And _Toolbar3_Button2.Checked = True Or Option7(6).Checked Or Option7(12).Checked Then GoTo 41
            Op6(0).Checked = True
            If MS1.Rows > 2 Then If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "***Выполняем расчет на сосредоточенный силы, приближенные к опоре справа***" & vbCrLf
            If MS1.Rows > 2 Then Text5.Text = Text5.Text & vbCrLf & vbCrLf & "***Выполняем расчет на сосредоточенный силы, приближенные к опоре справа***" & vbCrLf
            MS2.Col = 1
            ' Mirror of the left loop. It uses qpri2 and jj46, Text1(27) measures positions as
            ' qpril minus the position, and failure is tested only by a red Text5.
            For ii = 1 To MS1.Rows - 2

                MS1.Col = 1 : MS1.Row = ii : MS2.Row = ii
                Label13(0).Text = "> Расчет на силу №" & Str(ii) & " опора справа" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "СИЛА №" & Str(ii) & " (" & MS1.Text & "т)" & vbCrLf
                Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Сила №" & Str(ii) & " (" & MS1.Text & "т)" & vbCrLf
                If Val(MS1.Text) > 0 Then qh0 = Val(Text1(0).Text) - Val(Text1(20).Text) / 100 Else qh0 = Val(Text1(0).Text) - Val(Text1(25).Text) / 100
                MS2.Col = 0 : qlev = Val(MS2.Text) : MS2.Col = 1 : qprav = Val(MS2.Text)
                If (Math.Sign(qlev) + Math.Sign(qprav)) = 0 Then
                    qprip = Math.Abs(qlev) + Math.Abs(qprav)
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qprip * Math.Sign(qlev)
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprip * Math.Sign(qprav)
                Else
                    If Math.Abs(qlev) >= Math.Abs(qprav) Then qprip = qlev
                    If Math.Abs(qprav) >= Math.Abs(qlev) Then qprip = qprav
                End If
                '-------Замена сосредоточенной силы на кратную часть ригеля
                MS1.Col = 2 : ijj45 = 0 : qpril45 = qpril : jj46()
                If ijj45 = 1 Then GoTo 77
                qst = Val(MS1.Text) : If iop9 = 6 Then qst = qpril - qst
                Text1(27).Text = VB6.Format((qpril - qst) * 100, "0") & "/" & VB6.Format(Math.Abs(qprip), "0") : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                qsw1 = 0 : qpri3 = qpri2 : qcmb1 = 0 : kazk = 1 : qrkv = qkv : qrkn = qkn
                cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip < 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
                If qswmax < qsw1 Then
                    sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = ii
                End If
                sub_3985()
3993:
                '------------------------ Нагрузка приложена слева от опоры (пересчет)
                Label13(0).Text = "> Расчет на силу №" & Str(ii) & " опора справа - на С1" : Label13(0).Refresh()
                ' The progress maximum grows by one per force to make room for the C1 step.
                Pb2.Maximum = Pb2.Maximum + 1
                If qcmb1 <> 0 Then
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "ПЕРЕСЧЕТ НА ЗНАЧЕНИЕ С1" & vbCrLf
                    Text5.Text = Text5.Text & vbCrLf & "Пересчет на значение С1" & vbCrLf
                    qtrans = qcmb1 / 100
                    If qtrans >= qpril Then GoTo 89
                    ' The C1 offset is measured from the right end before risq: qpril = 6 and C1 =
                    ' 0.85 give qtrans = 5.15. Here the swap tests qtrans1 > 0.
                    qtrans = qpril - qtrans : Module1.iqtrans = 1 : risq() : Module1.iqtrans = 0 : stdop = VB6.Format(qcmb1, "0.0") : ipz = InStr(1, stdop, ",", CompareMethod.Text) : If ipz > 0 Then stdop = VB.Left(stdop, ipz - 1) + "." + VB.Right(stdop, Len(stdop) - ipz)

                    Text1(27).Text = stdop & "/" & VB6.Format(Math.Abs(qtrans1 * 1000), "0")
                    If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & "Значение поперечной силы на расстоянии С1 от опоры Q = " & VB6.Format(Math.Abs(qtrans1) * 1000, "0") & "кг" & vbCrLf
                    If qtrans1 > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    qsw1 = 0 : qpri3 = qpri2 : Pb2.Value = Pb2.Value + 1 : irejrpl = 1 : kazk = 1 : qrkv = qkv : qrkn = qkn
                    cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : irejrpl = 0 : If qtrans1 > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
                    If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
                    If qswmax < qsw1 Then
                        sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = ii
                    End If
                    sub_3985()
3994:
89:                 qtrans = 0 : qcmb1 = 0

                End If
77:
            Next : qrkv = qkv : qrkn = qkn : qsw2_trans = qswmax
            q_q1()
            qswmax = qsw2_trans
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            ' Right-side C = h0 section. h0 uses Text1(25) for positive and Text1(20) for negative
            ' shear, the skip test compares against qpril - qrmmax4 and qpril - qrmmax2, and
            ' positive shear triggers the swap.
            Label13(0).Text = "> Расчет сечения с привязкой С=h0 опора справа" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxv2) < 0.001 And Math.Abs(qrmaxn2) < 0.001 Then GoTo 4681
            If Math.Abs(qrmaxv2) >= Math.Abs(qrmaxn2) And qrmaxv2 >= 0 Then qprip = qrmaxv2
            If Math.Abs(qrmaxv2) >= Math.Abs(qrmaxn2) And qrmaxv2 < 0 Then qprip = qrmaxn2
            If Math.Abs(qrmaxn2) >= Math.Abs(qrmaxv2) And qrmaxn2 <= 0 Then qprip = qrmaxn2
            If Math.Abs(qrmaxn2) >= Math.Abs(qrmaxv2) And qrmaxn2 > 0 And qrmaxv2 <> 0 Then qprip = qrmaxv2
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 4681
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If qhh1 / 100 > qpril - qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4681
            If qhh1 / 100 > qpril - qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4681
            If qprip > 0 Then
                Text1(27).Text = Str(Val(Text1(0).Text) * 100 - Val(Text1(25).Text)) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(Val(Text1(0).Text) * 100 - Val(Text1(20).Text)) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri2
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = h0 (опора справа)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = h0 (опора справа)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = -1
            End If
            sub_3985()
3995:
4681:
            ' Right-side 2h0 section, with the same mirror rules as the h0 section.
            Label13(0).Text = "> Расчет сечения с привязкой С=2*h0 опора справа" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxvhh2) < 0.001 And Math.Abs(qrmaxnhh2) < 0.001 Then GoTo 4682
            If Math.Abs(qrmaxvhh2) >= Math.Abs(qrmaxnhh2) And qrmaxvhh2 >= 0 Then qprip = qrmaxvhh2
            If Math.Abs(qrmaxvhh2) >= Math.Abs(qrmaxnhh2) And qrmaxvhh2 < 0 Then qprip = qrmaxnhh2
            If Math.Abs(qrmaxnhh2) >= Math.Abs(qrmaxvhh2) And qrmaxnhh2 <= 0 Then qprip = qrmaxnhh2
            If Math.Abs(qrmaxnhh2) >= Math.Abs(qrmaxvhh2) And qrmaxnhh2 > 0 And qrmaxvhh2 <> 0 Then qprip = qrmaxvhh2
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 4682
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If 2 * qhh1 / 100 > qpril - qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4682
            If 2 * qhh1 / 100 > qpril - qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 4682
            If qprip > 0 Then
                Text1(27).Text = Str(2 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(2 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri2
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 2*h0 (опора справа)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 2*h0 (опора справа)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = -2
            End If
            sub_3985()
3996:
4682:
            ' For a slab, the right side also uses 2.4h0 in place of 3h0.
            If Command4.Text = "Плита" Then GoTo 4466
            Label13(0).Text = "> Расчет сечения с привязкой С=3*h0 опора справа" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            ' Right-side 3h0 section. Its early exits go to the final shear step at label 41.
            If Math.Abs(qrmaxvh2) < 0.001 And Math.Abs(qrmaxnh2) < 0.001 Then GoTo 41
            If Math.Abs(qrmaxvh2) >= Math.Abs(qrmaxnh2) And qrmaxvh2 >= 0 Then qprip = qrmaxvh2
            If Math.Abs(qrmaxvh2) >= Math.Abs(qrmaxnh2) And qrmaxvh2 < 0 Then qprip = qrmaxnh2
            If Math.Abs(qrmaxnh2) >= Math.Abs(qrmaxvh2) And qrmaxnh2 <= 0 Then qprip = qrmaxnh2
            If Math.Abs(qrmaxnh2) >= Math.Abs(qrmaxvh2) And qrmaxnh2 > 0 And qrmaxvh2 <> 0 Then qprip = qrmaxvh2
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 41

            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If 3 * qhh1 / 100 > qpril - qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 41
            If 3 * qhh1 / 100 > qpril - qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 41
            If qprip > 0 Then
                Text1(27).Text = Str(3 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(3 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri2
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 3*h0 (опора справа)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 3*h0 (опора справа)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = -3
            End If
            sub_3985()
3997:
            GoTo 41
4466:
            Label13(0).Text = "> Расчет сечения с привязкой С=2.4*h0 опора справа" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1
            If Math.Abs(qrmaxvhhh2) < 0.001 And Math.Abs(qrmaxnhhh2) < 0.001 Then GoTo 41
            If Math.Abs(qrmaxvhhh2) >= Math.Abs(qrmaxnhhh2) And qrmaxvhhh2 >= 0 Then qprip = qrmaxvhhh2
            If Math.Abs(qrmaxvhhh2) >= Math.Abs(qrmaxnhhh2) And qrmaxvhhh2 < 0 Then qprip = qrmaxnhhh2
            If Math.Abs(qrmaxnhhh2) >= Math.Abs(qrmaxvhhh2) And qrmaxnhhh2 <= 0 Then qprip = qrmaxnhhh2
            If Math.Abs(qrmaxnhhh2) >= Math.Abs(qrmaxvhhh2) And qrmaxnhhh2 > 0 And qrmaxvhhh2 <> 0 Then qprip = qrmaxvhhh2
            If qprip = 0 Or MS1.Rows <= 2 Then GoTo 41
            If qprip > 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(25).Text)
            If qprip < 0 Then qhh1 = Val(Text1(0).Text) * 100 - Val(Text1(20).Text)
            If 2.4 * qhh1 / 100 > qpril - qrmmax4 + 0.001 And qrmmax4 <> 0 And qrmmax4 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 41
            If 2.4 * qhh1 / 100 > qpril - qrmmax2 + 0.001 And qrmmax2 <> 0 And qrmmax2 <> qpril And (_Toolbar3_Button6.Checked = False) And Option7(6).Checked = False And Option7(12).Checked = False Then GoTo 41
            If qprip > 0 Then
                Text1(27).Text = Str(2.4 * (Val(Text1(0).Text) * 100 - Val(Text1(25).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
                TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            Else
                Text1(27).Text = Str(2.4 * (Val(Text1(0).Text) * 100 - Val(Text1(20).Text))) & "/" & VB6.Format(Math.Abs(qprip) * 1000, "0")
            End If
            qsw1 = 0 : qpri3 = qpri2
            qcmb1 = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "РАСЧЕТ СЕЧЕНИЯ С ПРИВЯЗКОЙ С = 2.4*h0 (опора справа)" & vbCrLf
            Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Расчет сечения с привязкой С = 2.4*h0 (опора справа)" & vbCrLf
            kazk = 1 : qrkv = qkv : qrkn = qkn
            cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0 : If qprip > 0 Then TextBox39.Text = Text1(20).Text : Text1(20).Text = Text1(25).Text : Text1(25).Text = TextBox39.Text
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo 555
            If qswmax < qsw1 Then
                sqsw = Text1(27).Text : qswmax = qsw1 : qswh0 = qh0 : sqsws = "справа" : iqsw = -33
            End If
            sub_3985()
3998:
41:
            ' Final shear step, taken only when some pass recorded qsw1. A notice is first shown
            ' when the Command8 value exceeds 7, hkdj is checked, there are no command-line
            ' arguments, and isyssoob and ivn are zero.
            If qswmax <> 0 Then
                If kpod = 0 And Val(Command8.Text) > 7 And hkdj.Checked And Command() = "" And Module1.isyssoob = 0 And ivn = 0 Then
                    ' A Combo3 value of at most 4500 selects the first notice text; above 4500
                    ' selects the second.
                    If Val(Combo3.Text) <= 4500 Then syssoob.Label1.Text = "Внимание! Согласно требований СП14.13330.2011 п.6.7.9 во внецентренно сжатых элементах, а также в изгибаемых элементах, в которых учитывается продольная сжатая арматура, при сейсмичности 8 и 9 баллов шаг хомутов должен устанавливаться по расчету, но не более (при Rsc<=450Мпа) 400 мм, а также 12d для вязаных каркасов и 15d для сварных каркасов, где d - наименьший диаметр сжатых продольных стержней. По п.6.7.10 если общее насыщение внецентренно сжатого элемента продольной арматурой превышает 3%, хомуты должны устанавливаться на расстоянии не более 8  и не более 250 мм."
                    If Val(Combo3.Text) > 4500 Then syssoob.Label1.Text = "Внимание! Согласно требований СП14.13330.2011 п.6.7.9 во внецентренно сжатых элементах, а также в изгибаемых элементах, в которых учитывается продольная сжатая арматура, при сейсмичности 8 и 9 баллов шаг хомутов должен устанавливаться по расчету, но не более (при Rsc>450Мпа) 400 мм, а также 10d для вязаных каркасов и 12d для сварных каркасов, где d - наименьший диаметр сжатых продольных стержней. По п.6.7.10 если общее насыщение внецентренно сжатого элемента продольной арматурой превышает 3%, хомуты должны устанавливаться на расстоянии не более 8  и не более 250 мм."
                    ' Modal wait: the form is disabled, and DoEvents is pumped until
                    ' Module1.isyssoob1 becomes nonzero.
                    Module1.isyssoob1 = 0 : syssoob.Show() : Me.Enabled = False : While Module1.isyssoob1 = 0 : Application.DoEvents() : End While
                End If
                Me.Enabled = True : Me.Show()
                ' Governing index, qsw and side are published through the _trans fields before
                ' wuqoo runs.
                iqsw_trans = iqsw : qsw2_trans = qswmax : sqsws_trans = sqsws
                '--------------------ОКОНЧАТЕЛЬНЫЙ РАСЧЕТ ПО ПОПЕРЕЧКЕ
                wuqoo()
                ' The final pass runs on the governing Text1(27) with report output off (kot = 0).
                ' The log is parked in sqsw, which no longer holds the section text, and is put
                ' back after the pass.
                Text1(27).Text = sqsw : sqsw = Text5.Text : Text5.Text = "" : qh0 = qswh0 : Label13(0).Text = "> Итоговый расчет по поперечке" : Label13(0).Refresh() : Pb2.Value = Pb2.Value + 1 : kot = 0 : kazk = 1 : qrkv = qkv : qrkn = qkn
                cmdrasch_Click(cmdrasch(1), New System.EventArgs()) : kazk = 0
                Text5.Text = sqsw
                Text8(3).Text = skskw
                ' Colors by ratio: 0.9 or less is green (&HFF00&), above 0.9 up to 1 is yellow
                ' (&HFFFF&), and above 1 is red. Text8(2) also turns red on the texts Sw>Swmax or
                ' Sw>30см.
                If jkskw <= 0.9 Then Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                If jkskw > 0.9 And jkskw <= 1 Then Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                If jkskw > 1 Then Text8(3).BackColor = System.Drawing.Color.Red
                Text8(2).Text = skskw1
                If jkskw1 <= 0.9 Then Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                If jkskw1 > 0.9 And jkskw1 <= 1 Then Text8(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
                If jkskw1 > 1 Or Text8(2).Text = "Sw>Swmax" Or Text8(2).Text = "Sw>30см" Then Text8(2).BackColor = System.Drawing.Color.Red
            Else
                ' No qsw1 was recorded, so the report states that transverse reinforcement is not
                ' needed by calculation. Only Text8(3) is updated.
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "Поперечное армирование по расчету не требуется" & vbCrLf
                Pb2.Value = Pb2.Value + 1
                Text5.Text = Text5.Text & vbCrLf & "Поперечное армирование по расчету не требуется" & vbCrLf
                Text8(3).Text = skskw : If jkskw <= 0.9 Then Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                If jkskw > 0.9 And jkskw <= 1 Then Text8(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
            End If
555:
            ' Writes back the shear-section snapshot: face values, bar codes, captions of both
            ' faces, Text8(0), Text8(1) and the Text23–25 texts, then tete runs. Every shear
            ' failure jumps here.
            qrdv = qdv : qrdn = qdn : qrkv = qkv : qrkn = qkn : qrshv1 = qshv1 : qrshn1 = qshn1 : Module1.kchs = ikvv2 : Module1.kchr = ikvn2 : Command5_Click(Command5, New System.EventArgs()) : Text3.Text = rr1 : Text4.Text = rr2 : Text6.Text = rr3 : Command3_Click(Command3, New System.EventArgs()) : Text3.Text = rr11 : Text4.Text = rr12 : Text6.Text = rr13 : Text8(1).Text = qqqsws_0 : Text8(0).Text = qqqsws : Text23.Text = qqqsw0 : Text24.Text = qqqsw1 : Text25.Text = qqqsw2 : tete()
56:
            ' Closing section, reached on every path except the early exits and the error path. It
            ' resets the accumulators and writes back the check states and input fields saved on
            ' entry.
            zas()
            spop = ""
            qmmx = 0 : qmmx1 = 0 : qmmx11 = 0 : qmb = 0 : Ch3.CheckState = System.Windows.Forms.CheckState.Checked : kpaptr1 = 0
            kchzs = 0
            ' Both statements after Then depend on Text5 not being red. ris runs only when kpod =
            ' 0 or nnn is checked.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) <> &HFF& Then qrx = qrx10 : If kpod = 0 Or nnn.Checked Then ris()
            krnss = 0
            If trsch = -1 Then mnvrprt.CheckState = System.Windows.Forms.CheckState.Checked Else mnvrprt.CheckState = System.Windows.Forms.CheckState.Unchecked
            If i105 = -1 Then mn_progib(0).CheckState = System.Windows.Forms.CheckState.Checked Else mn_progib(0).CheckState = System.Windows.Forms.CheckState.Unchecked
            If dfr3 = -1 Then Op6(0).Checked = True Else Op6(0).Checked = False
            If dfr4 = -1 Then Op6(1).Checked = True Else Op6(1).Checked = False
            Text1(17).Text = s11 : Text1(16).Text = s12
            Text1(26).Text = yy1
            Text1(27).Text = yy2
            Text1(28).Text = yy3
            shh.Text = yy4
            cmd56()
            If dfr1 = -1 Then dfr.CheckState = System.Windows.Forms.CheckState.Checked Else dfr.CheckState = System.Windows.Forms.CheckState.Unchecked
            If dfr2 = -1 Then efr.CheckState = System.Windows.Forms.CheckState.Checked Else efr.CheckState = System.Windows.Forms.CheckState.Unchecked
            Frame15.Visible = False : stat()
            ' With the moment box off, Command6_Click runs. With the shear box off, Command3_Click
            ' or Command5_Click runs for a face with no bars.
            If dfr.CheckState = System.Windows.Forms.CheckState.Unchecked Then Call Command6_Click(Command6, New System.EventArgs())
            If efr.CheckState = System.Windows.Forms.CheckState.Unchecked And qrkv = 0 Then Command3_Click(Command3, New System.EventArgs())
            If efr.CheckState = System.Windows.Forms.CheckState.Unchecked And qrkn = 0 Then Command5_Click(Command5, New System.EventArgs())
            ixm = 0
            ' Compression-bar fill-in runs only after a run where Text5 is not red and qrkp > 0.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = &HFF& Then GoTo ssssaas
            If qrkp <= 0 Then GoTo ssssaas
            ' When exactly one face has bars, the moment box is on and Text1(20) equals Text1(25),
            ' the empty face gets bars placed by design rule to hold the stirrups, and its caption
            ' says so.
            If ((qrkv <> 0 And qrkn = 0) Or (qrkv = 0 And qrkn <> 0)) And dfr.Checked Then
                If Val(Text1(20).Text) <> Val(Text1(25).Text) Then GoTo ssssaas
                If kot = 1 And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
                If Command() = "" Then Text5.Text = Text5.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
                If qrkv = 0 Then Command5_Click(Command5, New System.EventArgs()) : Text3.Text = "Конструктивно для крепления хомутов"
                If qrkn = 0 Then Command3_Click(Command3, New System.EventArgs()) : Text3.Text = "Конструктивно для крепления хомутов"

                ' If qrkp covers the existing count, for example qrkp = 3 and qrkn = 2, the empty
                ' face copies that count; otherwise the top takes qrkp and the bottom copies the
                ' top. The diameter 1.2 is capped at the other face's diameter, and the spacing is
                ' copied. With _Toolbar4_Button1 unchecked, the count returns to zero, and ixm = 1
                ' for the bottom face.
                If qrkp >= qrkn And qrkn <> 0 Or qrkp >= qrkv And qrkv <> 0 Then
                    If qrkv = 0 Then
                        qrkv = qrkn : qrdv = 1.2 : qrshv1 = qrshn1 : If qrdv > qrdn Then qrdv = qrdn
                        If _Toolbar4_Button1.Checked = False Then qrkv = 0
                    End If
                    If qrkn = 0 Then
                        qrkn = qrkv : qrdn = 1.2 : qrshn1 = qrshv1 : If qrdn > qrdv Then qrdn = qrdv
                        If ktipr <> 2 Then ktipr = 1
                        If _Toolbar4_Button1.Checked = False Then qrkn = 0 : ixm = 1
                    End If
                    qrx = 0
                Else
                    If qrkv = 0 Then
                        qrkv = qrkp : qrdv = 1.2 : qrshv1 = qrshn1 : If qrdv > qrdn Then qrdv = qrdn
                        If _Toolbar4_Button1.Checked = False Then qrkv = 0
                    End If
                    If qrkn = 0 Then
                        qrkn = qrkv : qrdn = 1.2 : qrshn1 = qrshv1 : If qrdn > qrdv Then qrdn = qrdv
                        If ktipr <> 2 Then ktipr = 1
                        If _Toolbar4_Button1.Checked = False Then qrkn = 0 : ixm = 1
                    End If
                    ' krzv = 1 is set only in the qrkp branch, and only when ktipr is not 2.
                    If ktipr <> 2 Then krzv = 1
                    qrx = 0
                End If
                ' ktipr is copied to ktipr1 before ris and cleared after it.
                ktipr1 = ktipr
                If kpod = 0 Or nnn.Checked Then ris()
                ktipr = 0
            End If
            ' Leaves before the error message below.
            Exit Sub
930:
            ' Target of On Error. It shows the error message, then falls through to ssssaas, which
            ' the fill-in tests above also use to skip their work.
            MsgBox("При выполнении вычислений возникла ошибка. Проверьте правильность исходных данных.", MsgBoxStyle.Exclamation, "Ошибка ")
ssssaas:
        End Sub

    End Class
End Namespace
