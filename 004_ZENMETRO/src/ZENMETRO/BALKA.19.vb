' Handles data entry in the form's indexed Text1 boxes. Enter prompts for a value, changes a comma
' decimal separator to a point and writes the value back; for boxes 20/25/30/35 it derives the
' paired box by a bar radius taken from qd. TextChanged validates and clamps the edited value,
' saves it into st12/st13 under the checked Option7 button (indices 6 to 12), and re-runs the
' drawing, calculation and bar-selection routines. The field kkvv links the two handlers: 1 marks
' a derived write from Enter, and 2 stops nested TextChanged calls. The zapom* routines save
' current controls into st13/st14 columns or into formq grids per option index.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Friend Class balka
    Inherits Form

    ''' <summary>
    ''' Only the listed indices get an input prompt; focus on any other box does nothing.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        Dim Index As Short = Text1.GetIndex(eventSender)
        Dim sss As String = Text1(Index).Text
        If Index <= 2 Or Index = 3 Or Index = 7 Or Index = 11 Or Index = 15 Or Index = 20 Or Index = 22 Or Index = 23 Or Index = 25 Or Index = 30 Or Index = 35 Then
            ' Boxes 30 and 35 are skipped when read-only, so no prompt appears for them.
            If Index = 30 And Text1(30).ReadOnly = True Then Exit Sub
            If Index = 35 And Text1(35).ReadOnly = True Then Exit Sub
            Dim s2 As String
            ' And binds tighter than Or, so a single generic prompt is shown for every index
            ' except 15 while Toolbar4 Button2 is checked. ss is not local, so its value is shared
            ' with other members.
            If Index <> 15 Or Index = 15 And _Toolbar4_Button2.Checked = False Then ss = InputBox("Задайте значение", "Исходные данные", "")
            ' In this mode box 15 takes two values, b' and b1, which are later joined as "b'/b1".
            If Index = 15 And _Toolbar4_Button2.Checked = True Then
                ss = InputBox("Задайте значение b':", "Исходные данные", "")
                s2 = InputBox("Задайте значение b1:", "Исходные данные", "")
                Dim sm As Short
                ' Only the first comma is replaced, e.g. "2,5": sm=2, Left gives "2" and Right
                ' gives "5", so s2 becomes "2.5".
                sm = InStr(1, s2, ",", CompareMethod.Text)
                If sm > 0 Then s2 = Strings.Left(s2, sm - 1) & "." & Strings.Right(s2, Len(s2) - sm)

            End If
            Dim s As Short
            s = InStr(1, ss, ",", CompareMethod.Text)
            If s > 0 Then ss = Strings.Left(ss, s - 1) & "." & Strings.Right(ss, Len(ss) - s)
            ' A zero Val (an empty or cancelled prompt, or non-numeric text) leaves the box
            ' unchanged and ends here, unless Option7(6) or (12) is checked or the box is 3, 7 or
            ' 11.
            If Option7(6).Checked = False And Option7(12).Checked = False And Val(ss) = 0 And Index <> 11 And Index <> 3 And Index <> 7 Then Command9(7).Focus() : GoTo 102
            If kfw = 9960 And cmdrasch(1).Visible = True Then cmdrasch(1).Focus()
            If kfw = 9960 And cmd2.Visible = True Then cmd2.Focus()
            If Index = 15 And _Toolbar4_Button2.Checked = True Then
                If ss <> "" Then Text1(Index).Text = ss & "/" & s2
            Else
                If ss <> "" Then Text1(Index).Text = ss
            End If
            If kfw = 9960 Then GoTo 102
            ' m_obn runs only when the text actually changed; re-entering the same value triggers
            ' nothing.
            If sss <> Text1(Index).Text Then m_obn()
            If Index = 20 And kchr >= 0 And kkvv = 0 Then
                kkvv = 1
                ' sqrt(4*qd/π)/2 is the radius of a circle with area qd(kchr+1). If that area is
                ' π, the radius is 1, so an entry of 3 in box 20 sets box 30 to "2.0". kkvv=1 is
                ' set first so the TextChanged raised by this write can mark itself as a derived
                ' update.
                Text1(Index + 10).Text = VB6.Format((Val(Text1(Index).Text) - (Math.Sqrt(4 * qd(kchr + 1) / 3.14159265358979) / 2)), "0.0#")
            End If
            If Index = 25 And kchs >= 0 And kkvv = 0 Then
                kkvv = 1
                Text1(Index + 10).Text = VB6.Format((Val(Text1(Index).Text) - (Math.Sqrt(4 * qd(kchs + 1) / 3.14159265358979) / 2)), "0.0#")
            End If
            If Index = 30 And kchr >= 0 And kkvv = 0 Then
                ' The reverse direction (30 → 20, 35 → 25) adds the radius back, but only when
                ' errtg is checked. Otherwise the handler exits before zapoma1 and the final focus
                ' move.
                If errtg.Checked = True Then
                    kkvv = 1
                    Text1(Index - 10).Text = VB6.Format((Val(Text1(Index).Text) + (Math.Sqrt(4 * qd(kchr + 1) / 3.14159265358979) / 2)), "0.0#")
                Else
                    kkvv = 0
                    GoTo 102
                End If
            End If
            If Index = 35 And kchs >= 0 And kkvv = 0 Then
                If errtg.Checked = True Then
                    kkvv = 1
                    Text1(Index - 10).Text = VB6.Format((Val(Text1(Index).Text) + (Math.Sqrt(4 * qd(kchs + 1) / 3.14159265358979) / 2)), "0.0#")
                Else
                    kkvv = 0
                    GoTo 102
                End If
            End If
            ' Resetting kkvv here re-arms the derived updates for the next entry.
            kkvv = 0
            ' Saves the four cover-related boxes into st14 slots 36-39 via zapoma1.
            If Index = 20 Or Index = 25 Or Index = 30 Or Index = 35 Then zapoma1()
            Command9(7).Focus()
        End If
102:
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        ' A comma only triggers a warning; the key is passed on unchanged, because KeyChar is
        ' rebuilt from the same code. It is marked handled only for code 0.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = Text1.GetIndex(eventSender)
        If KeyAscii = 44 Then
            MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
        End If
        ' sys9 takes sys8's value on every keystroke in any Text1 box.
        sys9 = sys8

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged

        If Me.IsInitializing Then
        Else
            Exit Sub
        End If
        Dim Index As Short = Text1.GetIndex(eventSender)

        ' kkvv = 2 means this call came from a rewrite made below during a derived update, so all
        ' further processing is skipped.
        If kkvv = 2 Then GoTo 1011

        ' Boxes 3, 7 and 11 save state via zapomq and redraw, unless iris1uu is 1; rism runs only
        ' when ikons is 0.
        If Index = 3 Or Index = 7 Or Index = 11 Then
            If iris1uu = 1 Then GoTo 1011

            zapomq()
            ris1()
            risq()
            rist()
            ch3jk()
            If ikons = 0 Then rism()
        Else
            If Index = 29 Or Index = 28 Or Index = 10 Then
                ' Boxes 10, 28 and 29 hold a long-term load fraction; values above 1 are reset to
                ' "1".
                If Val(Text1(Index).Text) > 1.0# Then
                    MsgBox("Коэффициент длительной части не должен быть больше 1.0 !", MsgBoxStyle.Exclamation, "Нагрузки")
                    Text1(Index).Text = "1"
                End If
            End If
            ss = Text1(Index).Text
            Dim s As Short
            s = InStr(1, ss, ",", CompareMethod.Text)
            If s > 0 Then
                ss = Strings.Left(ss, s - 1) & "." & Strings.Right(ss, Len(ss) - s)
                ' The value is reformatted to "0.0##", and the comma check runs again on Format's
                ' output before the text is written back. Writing Text1(Index).Text raises
                ' TextChanged again for the same box.
                ss = VB6.Format(Val(ss), "0.0##")
                s = InStr(1, ss, ",", CompareMethod.Text)
                If s > 0 Then ss = Strings.Left(ss, s - 1) & "." & Strings.Right(ss, Len(ss) - s)
                If kkvv = 1 Then kkvv = 2
                Text1(Index).Text = ss
                If kkvv = 2 Then GoTo 1011
            End If
        End If
        ' A nonzero box 8 is rejected unless Toolbar4 Button1 is checked. Clearing the box
        ' re-raises TextChanged with Val = 0, which passes this check.
        If Index = 8 And Val(Text1(8).Text) <> 0 And _Toolbar4_Button1.Checked = False Then
            MsgBox("В программе реализован расчет методом предельных усилий внецентренно сжатых и внецентренно растянутых элементов только с прямоугольной формой сечения. Для проверки непрямоугольных сечений воспользуйтесь расчетом по НДМ.", MsgBoxStyle.Exclamation, "Исходные данные")
            Text1(8).Text = ""
            GoTo 1011
        End If
        ' Boxes 0-2 are saved to st12 only when Combo1(1) is hidden and no command-line arguments
        ' were given. Box 2, or boxes 0/1 with Check2(1) checked, go only to the checked option's
        ' column. Otherwise boxes 0/1 are copied into all columns 6-12.
        If Index < 3 And Combo1(1).Visible = False And Command() = "" Then
            For i As Short = 6 To 12
                If Option7(i).Checked = True And Index = 2 Then st12(Index, i) = Text1(Index).Text : Exit For
                If Option7(i).Checked = True And Index <> 2 And Check2(1).CheckState = 1 Then st12(Index, i) = Text1(Index).Text : Exit For
                If Option7(i).Checked = True And Index <> 2 And Check2(1).CheckState = 0 Then
                    For j As Short = 6 To 12
                        st12(Index, j) = Text1(Index).Text
                    Next j
                End If
            Next i
            If iris1uu = 1 Then GoTo 101
            qlobb()
            ' Recalculation and redrawing follow only when qlobb leaves qlob nonzero.
            If qlob <> 0 Then
                pro()
                ris1()
                risq()
                rist()
                ch3jk()
                If ikons = 0 Then rism()
            End If
        End If
101:
        ' FreeFile returns the next unused file number, so this block is skipped whenever that
        ' number is 2.
        If (Index = 0 Or Index = 1) And FreeFile() <> 2 Then
            ' Text1(1) is b and Text1(0) is h. For example, h=0.2 and b=0.9 gives 0.9 ≤ 1.0, so
            ' the slab mode is turned off and Command4 reverts to "Балка".
            If Val(Text1(1).Text) <= 5.0# * Val(Text1(0).Text) And Command4.Text = "Плита" And Command() <> "ton" And irejrpl = 0 Then MsgBox("Условие b>5*h не выполнятся. Режим расчета плиты отключен.", MsgBoxStyle.Exclamation, "Расчет элементов без поперечной арматуры") : Command4.Text = "Балка"
            If kcom < 7 And Command() <> "" Then GoTo 1010
            ' While kl is visible, both dimensions are capped at 0.3, and Timer3 is started
            ' whenever the cap applies.
            If Val(Text1(0).Text) > 0.3 And kl.Visible = True Then Text1(0).Text = "0.3" : Timer3.Enabled = True
            If Val(Text1(1).Text) > 0.3 And kl.Visible = True Then Text1(1).Text = "0.3" : Timer3.Enabled = True
        End If
1010:
        If Index = 12 Then
            ' The warning is advisory only; the value above 30 is kept.
            If Val(Text1(12).Text) > 30.0# Then MsgBox("По конструктивным требованиям п.10.3.13 СП63.13330.2012 шаг хомутов не должен превышать 30см", MsgBoxStyle.Information, "Шаг хомутов")
            sys9 = sys8
        End If
        If Index = 27 Then
            If Op6(0).Checked = True Then
                Text5.Visible = False
                If kpod = 0 Then Image3.Visible = True
            End If
            ' Box 0 is converted ×100 and box 20 is subtracted to get h0. For example, h=0.5 and
            ' a=4 give h0=46 and a limit of 138; the 0.1 allowance lets 138.05 pass.
            If Val(Text1(27).Text) - 0.1 > 3.0# * (Val(Text1(0).Text) * 100.0# - Val(Text1(20).Text)) And Op6(0).Checked = True And Command() = "" Then
                MsgBox("Расстояние С не должно превышать значение 3*h0 !", MsgBoxStyle.Critical, "Привязка силы Q1")
            End If
        End If
        ' ivn mirrors whether box 8 holds a nonzero value.
        If Index = 8 And Val(Text1(8).Text) <> 0 Then ivn = 1 Else If Index = 8 And Val(Text1(8).Text) = 0 Then ivn = 0
        If Index = 21 Then
            ' Box 14 = the checked bar option's numeric text × box 21, e.g. 0.283 × 4 gives
            ' "1.132". If several options are checked, the last one tested wins.
            If a6.Checked = True Then Text1(14).Text = VB6.Format(Val(a6.Text) * Val(Text1(21).Text), "0.000")
            If a8.Checked = True Then Text1(14).Text = VB6.Format(Val(a8.Text) * Val(Text1(21).Text), "0.000")
            If a10.Checked = True Then Text1(14).Text = VB6.Format(Val(a10.Text) * Val(Text1(21).Text), "0.000")
            If a12.Checked = True Then Text1(14).Text = VB6.Format(Val(a12.Text) * Val(Text1(21).Text), "0.000")
        End If
        ' A change to width or cover re-runs bar selection. The click handlers read the current
        ' value through siredd, and iredd tells them which mode or side is being replayed.
        If Index = 20 Or Index = 1 Or Index = 25 Then

            Dim jjj, jj0 As Single
            ' With Toolbar4 Button1 unchecked, the widths come from dvut via jb/jb_; otherwise
            ' both equal box 1 ×100.
            If _Toolbar4_Button1.Checked = False Then dvut() : jjj = jb : jj0 = jb_ Else jjj = Val(Text1(1).Text) * 100.0# : jj0 = Val(Text1(1).Text) * 100.0#
            If qqq.Checked = True Then

                iredd = 2
                siredd = shp.Text
                If Val(krst.Text) <> 0 Then shp_Click(shp, New System.EventArgs())
                siredd = shp1.Text
                If Val(ksst.Text) <> 0 Then shp1_Click(shp1, New System.EventArgs())
                iredd = 0

            Else

                ' Each side is replayed only when its bar count is nonzero, and iredd is reset to
                ' 0 after each call.
                If Val(krst.Text) = 0 Then GoTo 1021
                iredd = 1
                siredd = krst.Text
                krst_Click(krst, New System.EventArgs())
                iredd = 0
1021:
                If Val(ksst.Text) = 0 Then GoTo 1022
                iredd = 2
                siredd = ksst.Text
                ksst_Click(ksst, New System.EventArgs())
                iredd = 0
1022:
            End If
            stat()
        End If
        If Index = 20 Or Index = 25 Then
            ' With mirrored reinforcement and unequal covers, the setting that keeps bar counts
            ' fixed is forced on and qqq is cleared, so the replay above switches to the krst/ksst
            ' branch on later changes.
            If Val(Text1(20).Text) <> Val(Text1(25).Text) And www.Checked = False And ergr.Checked = True And dfr.Checked = True And arz.Checked = True And kpod = 0 Then
                www.Checked = True
                qqq.Checked = False
                MsgBox("При зеркальном армировании и разных защитных слоях включена настройка 'Количество стержней неизменно при корректировке размеров сечения и значений защитных слоев'", MsgBoxStyle.Information, "Зеркальное армирование")
            End If
        End If
1011:
    End Sub
    ''' <summary>
    ''' A setting of izpq = 1 turns the save off. Otherwise only the first checked option column
    ''' gets the values; slot 9 records "3" or "4" depending on whether Tb4 item 3 is visible.
    ''' </summary>
    Sub zapomq()
        If izpq = 1 Then Exit Sub
        For i As Short = 6 To 12
            If Option7(i).Checked = True Then
                st13(0, i) = Text10.Text
                st13(1, i) = Text100.Text
                st13(2, i) = Text14.Text
                st13(3, i) = Text140.Text
                st13(4, i) = Text16.Text
                st13(5, i) = Text160.Text
                st13(6, i) = Text1(3).Text
                st13(7, i) = Text1(7).Text
                st13(8, i) = Text1(11).Text
                If Tb4.Items.Item(3).Visible = True Then
                    st13(9, i) = "3"
                Else
                    st13(9, i) = "4"
                End If
                Exit For
            End If
        Next i
    End Sub
    Sub zapoma()
        If iop7 = 1 Then Exit Sub
        For i As Short = 6 To 12
            ' Unlike zapomq, an unchecked Check2(4) writes every column 6-12, since the loop has
            ' no Exit For.
            If Option7(i).Checked = True Or Check2(4).CheckState = 0 Then

                st14(1, i) = shp1.Text
                st14(2, i) = shp.Text
                st14(3, i) = ksst.Text
                st14(4, i) = krst.Text
                st14(5, i) = shh.Text
                st14(6, i) = kst3.Text

                ' Str keeps a leading space for non-negative numbers; slots 8-10 hold
                ' kchs/kchr/kchp only when their flag slot is "1".
                If errtg.Checked = True Then st14(7, i) = "1" : st14(8, i) = Str(kchs) : st14(9, i) = Str(kchr) Else st14(7, i) = "0"
                If efrf1.Checked = True Then st14(11, i) = "1" : st14(10, i) = Str(kchp) Else st14(11, i) = "0"
            End If
        Next i
    End Sub

    Sub zapoma1()
        If iop7 = 1 Then Exit Sub
        For i As Short = 6 To 12
            If Option7(i).Checked = True Or Check2(4).CheckState = 0 Then
                st14(36, i) = Text1(25).Text
                st14(37, i) = Text1(20).Text
                st14(38, i) = Text1(35).Text
                st14(39, i) = Text1(30).Text
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Hides the grid during the copy and restores its selected cell afterwards. Setting Rows to 1
    ''' and then to the source count clears old rows in formq.MS1(i); row 0 is not copied.
    ''' </summary>
    Sub zapoms1()
        For i As Short = 6 To 12

            If Option7(i).Checked = True Then
                MS1.Visible = False
                Dim tus, tec As Short
                tus = MS1.Row : tec = MS1.Col
                formq.MS1(i).Rows = 1
                formq.MS1(i).Rows = MS1.Rows
                For ii As Short = 1 To MS1.Rows - 1
                    formq.MS1(i).Row = ii
                    MS1.Row = ii
                    formq.MS1(i).Col = 0 : MS1.Col = 0
                    formq.MS1(i).Text = MS1.Text
                    formq.MS1(i).CellBackColor = MS1.CellBackColor

                    formq.MS1(i).Col = 1 : MS1.Col = 1
                    formq.MS1(i).Text = MS1.Text
                    formq.MS1(i).CellBackColor = MS1.CellBackColor

                    formq.MS1(i).Col = 2 : MS1.Col = 2
                    formq.MS1(i).Text = MS1.Text
                    formq.MS1(i).CellBackColor = MS1.CellBackColor

                    formq.MS1(i).Col = 3 : MS1.Col = 3
                    formq.MS1(i).Text = MS1.Text
                    formq.MS1(i).CellBackColor = MS1.CellBackColor
                Next ii
                MS1.Row = tus : MS1.Col = tec
                MS1.Visible = True
                Exit For
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Same copy as zapoms1, for the five-column MS6 grid into formq.MS6(i).
    ''' </summary>
    Sub zapoms6()
        For i As Short = 6 To 12

            If Option7(i).Checked = True Then
                MS6.Visible = False
                Dim tus, tec As Short
                tus = MS6.Row : tec = MS6.Col
                formq.MS6(i).Rows = 1
                formq.MS6(i).Rows = MS6.Rows
                For ii As Short = 1 To MS6.Rows - 1
                    formq.MS6(i).Row = ii
                    MS6.Row = ii
                    formq.MS6(i).Col = 0 : MS6.Col = 0
                    formq.MS6(i).Text = MS6.Text
                    formq.MS6(i).CellBackColor = MS6.CellBackColor

                    formq.MS6(i).Col = 1 : MS6.Col = 1
                    formq.MS6(i).Text = MS6.Text
                    formq.MS6(i).CellBackColor = MS6.CellBackColor

                    formq.MS6(i).Col = 2 : MS6.Col = 2
                    formq.MS6(i).Text = MS6.Text
                    formq.MS6(i).CellBackColor = MS6.CellBackColor

                    formq.MS6(i).Col = 3 : MS6.Col = 3
                    formq.MS6(i).Text = MS6.Text
                    formq.MS6(i).CellBackColor = MS6.CellBackColor

                    formq.MS6(i).Col = 4 : MS6.Col = 4
                    formq.MS6(i).Text = MS6.Text
                    formq.MS6(i).CellBackColor = MS6.CellBackColor
                Next ii

                MS6.Row = tus : MS6.Col = tec
                MS6.Visible = True
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' ivzt records the case: 0 means no flanged check, 1 means the flange alone carries qm and the
    ''' section is treated as rectangular with width jb_, and 2 means the web formula value qma10_
    ''' is used. Lines go to Form3.R1 only when kot = 1.
    ''' </summary>
    Sub ivvv()
        ivzt = 0
        If ergr.Checked = True And _Toolbar4_Button1.Checked = False And ergr.Checked = True Then
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Rb*bf*hf*(h0-0.5*hf) = " & VB6.Format(qma0_, "0.0####") & "кг*см" & s13
            If qma0_ >= qm Then
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Rb*bf*hf*(h0-0.5*hf) >= M - выполняем расчет как для прямоугольного сечения шириной bf = " & VB6.Format(jb_, "0.0####") & "см" & s13
                qb = jb_
                ivzt = 1
                ' Am = M/(Rb·b·h0²), now with b set to the flange width jb_.
                qa0 = qm / qrb / qb / qh0 ^ 2
            Else
                qa0 = qma10_
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Rb*bf*hf*(h0-0.5*hf) < M" & s13
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Определяем значение Ам:" & s13
                If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Ам = (М-Rb*(bf-b)*hf*(h0-0.5*hf))/Rb/b/h0/h0 = " & VB6.Format(qa0, "0.0####") & s13
                ivzt = 2
            End If
        End If
        ' In every case except ivzt = 2, the report shows the rectangular Am formula with whatever
        ' qa0 currently holds.
        If ergr.Checked = True And kot = 1 And ivzt <> 2 Then
            Form3.R1.Text = Form3.R1.Text & "Определяем значение Ам:" & s13
            Form3.R1.Text = Form3.R1.Text & "Ам = М/Rb/b/h0/h0 = " & VB6.Format(qa0, "0.0####") & s13
        End If
    End Sub
End Class
End Namespace
