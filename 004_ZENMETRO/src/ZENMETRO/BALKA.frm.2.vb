' Builds a text calculation report for a reinforced concrete section in Form3.R1 from the values
' on this form, then pastes pictures into it through the clipboard. ere2 writes the input data,
' keeps a copy of it in sfrm3, runs mxras or myras according to lrpodsdp, adds sprogib when
' deflection is selected, and calls redss. It then pastes the image of Fm4.P1 after the "Схема"
' heading and a fresh drawing of P1 by ris after the section heading. errtg picks one of two
' nearly identical layouts; the second one also depends on the command-line argument and on ivn.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility


Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
#Region "ere2"
    ''' <summary>
    ''' i only walks the option list m(1)..m(16), so Short is wide enough.
    ''' </summary>
    Private Sub ere2()
        Dim i As Short

        ' The report is rebuilt from scratch on every call, so nothing from an earlier run stays
        ' in it.
        Form3.R1.Text = ""
        ' kot is 1 while the report is being built, 2 while ris draws the extra picture in the
        ' second branch, and 0 once the routine finishes.
        kot = 1
        Form3.R1.Text = Form3.R1.Text & ("Исходные данные:" & vbNewLine)
        Form3.R1.Text = Form3.R1.Text & ("Схема" & vbNewLine)

        ' Both branches write the same headings, "Схема" and "Cечение:", because the picture-paste
        ' steps below search the finished text for them.
        If errtg.Checked = True Then
            sys9 = sys8
            sys9 = sys8
            Form3.R1.Text = Form3.R1.Text & vbNewLine & vbNewLine & "Cечение:" & vbNewLine & vbNewLine

            Form3.R1.Text = Form3.R1.Text & ("Высота сечения h = " & VB6.Format(Val(Text1.Item(0).Text), "0.000") & "м" & vbNewLine)
            Form3.R1.Text = Form3.R1.Text & ("Ширина сечения b = " & VB6.Format(Val(Text1.Item(1).Text), "0.000") & "м" & vbNewLine)
            ' h is entered in metres and a in centimetres, so h0 = h*100 - a; with h = 0.5 and a =
            ' 4 this prints 46.000 см. Val turns an empty or non-numeric box into 0.
            Form3.R1.Text = Form3.R1.Text & ("Значение h0 до нижней арматуры h0 = " & VB6.Format(Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text), "0.000") & "см" & vbNewLine)
            If dfr.Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Значение h0 до верхней арматуры h0 = " & VB6.Format(Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(25).Text), "0.000") & "см" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Расстояние от грани сечения до оси нижних стержней а = " & VB6.Format(Val(Text1.Item(20).Text), "0.0##") & "см" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Расстояние от грани сечения до оси верхних стержней а' = " & VB6.Format(Val(Text1.Item(25).Text), "0.0##") & "см" & vbNewLine)
            End If
            Form3.R1.Text = Form3.R1.Text & ("Материал: " & vbNewLine)

            ' kd is read at kchr+1 and kchs+1, and a selector value of -1 or less skips the
            ' bar-count lines completely.
            If dfr.Checked = True And kchr > -1 Then
                Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление стали Rs = " & Combo2.Text & "кг/см2" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Нижние стержни - " & VB6.Format(Val(krst.Text), "0") & "шт. d" & Str(kd(kchr + 1)) & vbNewLine)
                If hkdj.Checked = True And kchs > -1 Then
                    Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление стали Rsc = " & Combo3.Text & "кг/см2" & vbNewLine)
                    Form3.R1.Text = Form3.R1.Text & ("Верхние стержни - " & VB6.Format(Val(ksst.Text), "0") & "шт. d" & Str(kd(kchs + 1)) & vbNewLine)
                End If
            End If
            If mnvrprt.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Модуль упругости арматуры Es = " & VB6.Format(les, "0") & "кг/см2" & vbNewLine)
            If efr.Checked = True Then

                Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление арматуры Rsw = " & Combo4.Text & "кг/см2" & vbNewLine)
                If a6.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=6мм" & vbNewLine)
                If a8.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=8мм" & vbNewLine)
                If a10.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=10мм" & vbNewLine)
                If a12.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=12мм" & vbNewLine)
                If efrf1.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Шаг хомутов Sw = " & Text1.Item(12).Text & "см" & vbNewLine)
                If efrf1.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Площадь сечения хомутов Аsw = " & Text1.Item(14).Text & "см2" & vbNewLine)
            End If
            ' Each checked option m(1)..m(16) is copied into the report under its own caption
            ' text.
            For i = 1 To 16
                If m(i).Checked = True Then Form3.R1.Text = Form3.R1.Text & (m(i).Text & vbNewLine)
            Next i

            Form3.R1.Text = Form3.R1.Text & ("Rb = " & Text1.Item(5).Text & "кг/см2" & vbNewLine)
            Form3.R1.Text = Form3.R1.Text & ("Rbt = " & Text1.Item(6).Text & "кг/см2" & vbNewLine)
            ' Format "0.0" prints yb with one decimal, so 0.9 shows as 0.9 and 1 shows as 1.0.
            Form3.R1.Text = Form3.R1.Text & ("Коэффициент условий работы бетона yb = " & VB6.Format(Val(kur.Text), "0.0") & vbNewLine)
            sys9 = sys8

            If mnvrprt.Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Начальный модуль упругости бетона Eb = " & Text20.Text & "кг/см2" & vbNewLine)

                Form3.R1.Text = Form3.R1.Text & ("Rbt,ser = " & Text21.Text & "кг/см2" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Rb,ser = " & Text22.Text & "кг/см2" & vbNewLine)
            End If

            If mn_progib(0).Checked = True Then
                ' "0.0##" gives at least one and at most three decimals.
                Form3.R1.Text = Form3.R1.Text & ("Коэффициент ползучести бетона фb,cr = " & VB6.Format(Val(hthy(0).Text), "0.0##") & vbNewLine)
                If fot75.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot75.Text & vbNewLine

                If fot50.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot50.Text & vbNewLine
                If fot40.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot40.Text & vbNewLine
            End If
            ' sfrm3 keeps the report as it stands before mxras or myras runs, so it holds only the
            ' input-data part.
            sfrm3 = Form3.R1.Text
            ' The calculation runs only when lrpodsdp is 1 or 2; any other value leaves the report
            ' with input data only.
            If lrpodsdp = 1 Then Call mxras()
            If lrpodsdp = 2 Then Call myras()
            If mn_progib(0).Checked = True Then

                Form3.R1.Text = Form3.R1.Text & (vbNewLine & sprogib)
            End If

            ' redss runs after the calculation and the deflection text have been added, and before
            ' any picture is pasted.
            Call redss()
            'втавка из буфера рисунка

            On Error GoTo L1

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(Fm4.P1.Image)
            Dim tsm83 As Integer
            ' InStr gives a 1-based position, but SelectionStart is 0-based. So tsm+7 puts the
            ' caret three characters past the end of the five-letter word, on the line after the
            ' heading.
            tsm83 = InStr(1, Form3.R1.Text, "Схема")
            Form3.R1.SelectionStart = tsm83 + 7
            Form3.R1.SelectionLength = 0
            ' &H302 is the Windows WM_PASTE message. It pastes the clipboard image at the caret,
            ' which is why the clipboard is cleared and loaded just before each paste.
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)

            P1.BackColor = System.Drawing.Color.White

            ' fpdk76 records whether Text5 was red, so the red background is turned white only
            ' while ris draws and then put back.
            Dim fpdk76 As Short
            fpdk76 = 0
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = System.Drawing.ColorTranslator.ToOle(Color.Red) Then Text5.BackColor = Color.White : fpdk76 = 1

            ' ris redraws P1 on the white background, and that drawing becomes the second pasted
            ' picture.
            Call ris()

            If fpdk76 = 1 Then Text5.BackColor = Color.Red

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(P1.Image)

            Dim tsm As Integer

            ' "чение:" matches the end of the "Cечение:" heading; tsm+6 puts the caret one
            ' character past its colon.
            tsm = InStr(1, Form3.R1.Text, "чение:")
            Form3.R1.SelectionStart = tsm + 6
            Form3.R1.SelectionLength = 0
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)

            My.Computer.Clipboard.Clear()
            ' &H8000000F is the system button-face colour, so P1 returns to its normal form
            ' background after the white drawing.
            P1.BackColor = VB6.TranslateColor(&H8000000F)
656:

        Else
            Form3.R1.Text = Form3.R1.Text & vbNewLine & "Cечение:" & vbNewLine & vbNewLine
            Form3.R1.Text = Form3.R1.Text & ("Высота сечения h = " & VB6.Format(Val(Text1.Item(0).Text), "0.000") & "м" & vbNewLine)
            sys9 = sys8
            Form3.R1.Text = Form3.R1.Text & ("Ширина сечения b = " & VB6.Format(Val(Text1.Item(1).Text), "0.000") & "м" & vbNewLine)
            ' When the program is started with the argument "svaya" and kcom is above 1, only one
            ' h0 is printed and the top/bottom cover lines are left out.
            If Command$ = "svaya" And kcom > 1 Then
                Form3.R1.Text = Form3.R1.Text & ("Значение h0 до арматуры h0 = " & VB6.Format(Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text), "0.000") & "см" & vbNewLine)
            Else


                Form3.R1.Text = Form3.R1.Text & ("Значение h0 до нижней арматуры h0 = " & VB6.Format(Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(20).Text), "0.000") & "см" & vbNewLine)
                If dfr.Checked = True Then
                    Form3.R1.Text = Form3.R1.Text & ("Значение h0 до верхней арматуры h0 = " & VB6.Format(Val(Text1.Item(0).Text) * 100 - Val(Text1.Item(25).Text), "0.000") & "см" & vbNewLine)


                    Form3.R1.Text = Form3.R1.Text & ("Расстояние от грани сечения до оси нижних стержней а = " & VB6.Format(Val(Text1.Item(20).Text), "0.0##") & "см" & vbNewLine)
                    Form3.R1.Text = Form3.R1.Text & ("Расстояние от грани сечения до оси верхних стержней а' = " & VB6.Format(Val(Text1.Item(25).Text), "0.0##") & "см" & vbNewLine)
                End If
            End If
157:

            Form3.R1.Text = Form3.R1.Text & ("Материал: " & vbNewLine)
            ' In this branch Rs and Rsc are printed without checking kchr or kchs, and no bar
            ' counts are printed.
            If dfr.Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление стали Rs = " & Combo2.Text & "кг/см2" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление стали Rsc = " & Combo3.Text & "кг/см2" & vbNewLine)

            End If

            If mnvrprt.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Модуль упругости арматуры Es = " & VB6.Format(les, "0") & "кг/см2" & vbNewLine)
            If efr.Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Расчетное сопротивление арматуры Rsw = " & Combo4.Text & "кг/см2" & vbNewLine)
                If a6.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=6мм" & vbNewLine)
                If a8.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=8мм" & vbNewLine)
                If a10.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=10мм" & vbNewLine)
                If a12.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("В сечении стержней - " & VB6.Format(Val(Text1.Item(21).Text), "0") & "шт. d=12мм" & vbNewLine)
                If efrf1.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Шаг хомутов Sw = " & Text1.Item(12).Text & "см" & vbNewLine)
                If efrf1.Checked = True And efrf1.Checked = True Then Form3.R1.Text = Form3.R1.Text & ("Площадь сечения хомутов Аsw = " & Text1.Item(14).Text & "см2" & vbNewLine)
            End If
            For i = 1 To 16
                ' Options are listed only in a normal start with no command-line argument and with
                ' ivn at 0.
                If m(i).Checked = True And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & (m(i).Text & vbNewLine)
            Next i


            Form3.R1.Text = Form3.R1.Text & ("Rb = " & Text1.Item(5).Text & "кг/см2" & vbNewLine)
            Form3.R1.Text = Form3.R1.Text & ("Rbt = " & Text1.Item(6).Text & "кг/см2" & vbNewLine)
            If Command() = "" Then Form3.R1.Text = Form3.R1.Text & ("Коэффициент условий работы бетона yb = " & VB6.Format(Val(kur.Text), "0.0") & vbNewLine)

            If mnvrprt.Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Начальный модуль упругости бетона Eb = " & Text20.Text & "кг/см2" & vbNewLine)

                Form3.R1.Text = Form3.R1.Text & ("Rbt,ser = " & Text21.Text & "кг/см2" & vbNewLine)
                Form3.R1.Text = Form3.R1.Text & ("Rb,ser = " & Text22.Text & "кг/см2" & vbNewLine)
            End If

            If mn_progib(0).Checked = True Then
                Form3.R1.Text = Form3.R1.Text & ("Коэффициент ползучести бетона фb,cr = " & VB6.Format(Val(hthy(0).Text), "0.0##") & vbNewLine)
                If fot75.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot75.Text & vbNewLine
                If fot50.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot50.Text & vbNewLine
                If fot40.Checked = True Then Form3.R1.Text = Form3.R1.Text & fot40.Text & vbNewLine
            End If
            ' The same snapshot-then-calculate order as the first branch, so sfrm3 again holds
            ' only the input data.
            sfrm3 = Form3.R1.Text
            If lrpodsdp = 1 Then Call mxras()
            If lrpodsdp = 2 Then Call myras()
            If mn_progib(0).Checked = True Then
                Form3.R1.Text = Form3.R1.Text & (vbNewLine & sprogib)
            End If

            Call redss()

            'вставка из буфера рисунка
            On Error GoTo L1

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(Fm4.P1.Image)
            Dim tsm As Integer


            tsm = InStr(1, Form3.R1.Text, "Схема")
            ' Here the offset is tsm+5, one character past the end of "Схема". That is two
            ' characters earlier than in the first branch.
            Form3.R1.SelectionStart = tsm + 5
            Form3.R1.SelectionLength = 0

            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)

            ' ris runs with kot = 2 for this picture, and kot goes back to 1 right after.
            kot = 2
            Dim fpdk75 As Short
            fpdk75 = 0
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = System.Drawing.ColorTranslator.ToOle(Color.Red) Then Text5.BackColor = Color.White : fpdk75 = 1

            P1.BackColor = System.Drawing.Color.White

            Call ris()

            If fpdk75 = 1 Then Text5.BackColor = Color.Red
            kot = 1
            My.Computer.Clipboard.Clear()

            My.Computer.Clipboard.SetImage(P1.Image)

            tsm = InStr(1, Form3.R1.Text, "чение:")
            Form3.R1.SelectionStart = tsm + 6

            Form3.R1.SelectionLength = 0
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
            My.Computer.Clipboard.Clear()
            sys9 = sys8
            ' A third picture is drawn and pasted only when dfr is checked, Text5 is not red,
            ' there is no command-line argument and ivn is not 1. If any test fails, the code
            ' jumps to 345.
            If dfr.Checked <> True Then GoTo 345
            ' An OLE colour value of 255 is pure red, so this is the same "Text5 is red" test used
            ' above.
            If System.Drawing.ColorTranslator.ToOle(Text5.BackColor) = 255 Then GoTo 345
            If Command() <> "" Then GoTo 345
            If ivn = 1 Then GoTo 345
            Call ris()
            My.Computer.Clipboard.Clear()

            My.Computer.Clipboard.SetImage(P1.Image)
            ' Setting the caret to the text length makes the third picture land at the very end of
            ' the report.
            tsm = Len(Form3.R1.Text)
            Form3.R1.SelectionStart = tsm
            Form3.R1.SelectionLength = 0

            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
            My.Computer.Clipboard.Clear()
345:
            ' Every path through the second branch, including the jumps to 345, restores P1's
            ' normal background here.
            P1.BackColor = VB6.TranslateColor(&H8000000F)
        End If
        ' kot goes back to 0 only on the normal path. If Exit Sub is taken under label 23, kot
        ' keeps its value.
        kot = 0
        ' With a command-line argument present, the report is built but the window is not shown
        ' and P1 is not redrawn.
        If Command() = "" Then Form3.Show()

        If Command() = "" Then Call ris()
        Exit Sub
23:
        MsgBox("Не могу сохранить расчет армирования !", MsgBoxStyle.Critical, "Расчет армирования " + ssoob)
        Exit Sub

' Resume Next continues with the statement after the failed clipboard call, so one clipboard error
' skips only that one step, not the rest of the report.
L1:
3993:
        MsgBox("Ошибка доступа к буферу обмена.", 16, "Ошибка")
        Resume Next

    End Sub
#End Region
End Class
End Namespace
