' Event handlers for a beam form: "save as", help-menu dispatch, a display toggle, and three grid
' editors for point forces (MS1), uniformly distributed loads (MS6) and concentrated torques
' (MS4). Each grid editor asks for values through InputBox and turns decimal commas into points.
' It checks the position against the length in Text1(2) under the chosen options, then writes the
' row. It then either deletes that row by shifting later rows up or, when the last row was used,
' appends a fresh empty entry row. After any edit, each handler runs its own fixed chain of
' recalculation and drawing calls. The handlers share state through the fields ss, sf, sf_ and
' ikons.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Keeps the current file name in sf_ and clears sf, so mnuSAVE_Click runs with no current name
    ''' while sf_ still holds the old one. sf_ is emptied afterwards; sf is not restored here.
    ''' </summary>
    Public Sub mnuSAVEAS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSAVEAS.Click
        sf_ = sf
        sf = ""
        Call mnuSAVE_Click(mnuSAVE, New System.EventArgs())
        sf_ = ""
    End Sub

    Public Sub mnuspravka_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuspravka.Click
        ' The menu is a control array, so the index of the clicked item picks the action. Only 1
        ' and 2 act here.
        Dim Index As Short = mnuspravka.GetIndex(eventSender)
        If Index = 1 Then
            Dim shp As String
            ' shomedir is joined with no separator, so it must already end with one. The quotes
            ' added below keep a path containing spaces as a single argument.
            shp = shomedir & "sp63.pdf"
            ' The system's opener (xdg-open) shows the PDF in its viewer.
            Process.Start("xdg-open", """" & shp & """")
        End If

        If Index = 2 Then fdf_Click()


    End Sub

    Public Sub mnuspravka3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuspravka3.Click
        Dim Index As Short = mnuspravka3.GetIndex(eventSender)

        ' Only items 4 and 5 of this menu array do anything; other indexes fall through.
        If Index = 4 Then drg_Click()
        If Index = 5 Then fdgdt_Click()


    End Sub
    ' "Справка": the program's help, as Руководство пользователя (mnuspravka(2)) opens it.
    Public Sub m_spravk15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_spravk15.Click
        fdf_Click()
    End Sub
    Public Sub mnvrprt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnvrprt.Click
        ' Unchecking hides Text23/Text24, shows Label17, unchecks mn_progib(0) and disables the
        ' three fot items. Checking again only restores the visibility of the three controls.
        If mnvrprt.Checked = True Then
            mnvrprt.Checked = False
            Text24.Visible = False
            Text23.Visible = False
            Label17.Visible = True
            mn_progib(0).Checked = False
            fot75.Enabled = False
            fot50.Enabled = False
            fot40.Enabled = False
        Else
            mnvrprt.Checked = True
            Text24.Visible = True
            Text23.Visible = True
            Label17.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Grid layout as this handler writes it: column 0 row number, 1 force, 2 position, 3 load-type
    ''' flag. The last row is the empty entry row; double-clicking it adds a force, and
    ''' double-clicking a filled row edits or deletes it.
    ''' </summary>
    Private Sub MS1_dblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MS1.DblClick
        Dim kol, prebuzkol, k, i As Short
        MS1.Col = 1
        ss = InputBox("Задайте расчетное значение вертикальной сосредоточенной силы (0-убрать силу), т", "Сосредоточенная сила")
        ' And binds tighter than Or, so this exits on an empty or cancelled input anywhere, or on
        ' zero typed into the entry row. Zero on a filled row goes on to deletion.
        If ss = "" Or Val(ss) = 0 And MS1.Row = MS1.Rows - 1 Then
            Exit Sub
        End If
        ' Val reads only '.' as a decimal point, so the first comma is swapped first: without
        ' this, "2,5" would parse as 2.
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        ' VB6.Format uses the current culture's separator and may give "2,5" again, hence the
        ' second swap. Example: "1,23456" becomes "1.23456", is formatted as "1.235", and stays
        ' "1.235".
        ss = VB6.Format(Val(ss), "0.0##")
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        ' Non-numeric text has become "0.0" by now, so on the entry row it exits here. On a filled
        ' row it counts as zero and deletes the row.
        If ss = "" Or Val(ss) = 0 And MS1.Row = MS1.Rows - 1 Then
            Exit Sub
        End If


        ' Deletion trace with rows 1..3 filled and 4 empty (Rows=5), removing row 2: row 3 is
        ' copied to row 2 and renumbered, then empty row 4 is copied to row 3. Row 3's number is
        ' cleared so it becomes the entry row, and Rows drops to 4.
        If Val(ss) = 0 Then
            prebuzkol = MS1.Row + 1
            For kol = prebuzkol To MS1.Rows - 1
                For i = 0 To 3
                    MS1.Col = CInt(i)
                    MS1.Row = kol
                    ss = MS1.Text
                    MS1.Row = kol - 1
                    If i = 0 Then
                        MS1.Text = Str(MS1.Row)
                    Else
                        MS1.Text = ss
                        MS1.CellBackColor = Color.White
                    End If
                Next i
            Next kol

            MS1.Col = 0
            MS1.Text = ""
            MS1.CellBackColor = Color.White
            MS1.Rows = MS1.Rows - 1
            ' MS2 is kept at the same row count as MS1 whenever MS1 grows or shrinks.
            MS2.Rows = MS1.Rows
        Else
            ' The force is written before the position is asked for. Cancelling the position on
            ' the entry row clears it again. On a filled row an empty answer repeats the prompt,
            ' so the row is never left without a position.
            MS1.Text = ss
m200:
            MS1.Col = 2
            ss = InputBox("Задайте привязку от опоры (края консоли) слева , м", "Сосредоточенная сила")
            If ss = "" And MS1.Row = MS1.Rows - 1 Then
                MS1.Col = 1
                MS1.Text = ""
                Exit Sub
            End If

            If ss = "" And MS1.Row <> MS1.Rows - 1 Then GoTo m200
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
            ss = VB6.Format(Val(ss), "0.0##")
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
            ' A zero position is accepted only when Option7(6) is checked; negative values are
            ' always refused.
            If Val(ss) <= 0 And Option7(6).Checked = False Then
                Call MsgBox("Привязка должна иметь положительное значение!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Val(ss) < 0 And Option7(6).Checked = True Then
                Call MsgBox("Привязка должна иметь положительное или нулевое значение!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If

            ' With Combo6 at index 0 and Option7(7), _Toolbar3_Button6 decides whether a position
            ' equal to the length passes. Example with length 6: position 6 passes when the button
            ' is checked (> test) and is refused when it is unchecked (>= test).
            If Combo6.SelectedIndex = 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
                If Val(ss) > Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    Call MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If
            If Val(ss) > Val(Text1(2).Text) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            ' For any other Combo6 choice, a position at or past the length is refused unless
            ' Option7(6) or Option7(12) is checked; in those cases only the checks above apply.
            If Combo6.SelectedIndex <> 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If
            MS1.Text = ss
            MS1.CellBackColor = Color.White
            MS1.Col = 3

            ' MsgBox returns 6 for Yes. "Yes" (permanent or long-term load) is stored as "0" and
            ' "No" as "1".
            i = CShort(MsgBox("Нагрузка постоянная (длительная) ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Сосредоточенная сила"))
            If i = 6 Then
                MS1.Text = "0"
            Else
                MS1.Text = "1"
            End If
            ' The row is renumbered with Str, which adds a leading space. Filling the entry row
            ' appends a new empty one.
            MS1.Col = 0
            MS1.Text = Str(MS1.Row)
            If MS1.Row = MS1.Rows - 1 Then
                MS1.Rows = MS1.Rows + 1
                MS2.Rows = MS1.Rows
            End If
        End If
        ' The same chain runs after both an add and a delete. rism is called only while ikons is
        ' 0.
        Call zapoms1()
        Call zapoms2()
        Call pro()
        Call m_obn()
        Call ris1()
        Call risq()
        Call ch3jk()
        If ikons = 0 Then Call rism()

    End Sub
    ''' <summary>
    ''' Columns here are: number, intensity, start position, section length, and load-type flag.
    ''' Deletion shifts five columns instead of four.
    ''' </summary>
    Private Sub MS6_dblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MS6.DblClick
        Dim kol, prebuzkol, k, i As Short
        Dim val1 As String
        MS6.Col = 1
        ss = InputBox("Задайте расчетное значение равномерно распределенной нагрузки (0-убрать нагрузку), т", "Распределенная нагрузка")
        If ss = "" Or Val(ss) = 0 And MS6.Row = MS6.Rows - 1 Then
            Exit Sub
        End If
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        ss = VB6.Format(Val(ss), "0.0##")
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        If ss = "" Or Val(ss) = 0 And MS6.Row = MS6.Rows - 1 Then
            Exit Sub
        End If

        If Val(ss) = 0 Then
            prebuzkol = MS6.Row + 1
            For kol = prebuzkol To MS6.Rows - 1
                For i = 0 To 4
                    MS6.Col = CInt(i)
                    MS6.Row = kol
                    ss = MS6.Text
                    MS6.Row = kol - 1
                    If i = 0 Then
                        MS6.Text = Str(MS6.Row)
                    Else
                        MS6.Text = ss
                        MS6.CellBackColor = Color.White
                    End If
                Next i
            Next kol
            MS6.Col = 0
            MS6.Text = ""
            MS6.CellBackColor = Color.White
            MS6.Rows = MS6.Rows - 1
        Else
            MS6.Text = ss
m200:
            MS6.Col = 2
            ss = InputBox("Задайте привязку начала нагрузки от опоры (края консоли) слева , м", "Распределенная нагрузка")
            If ss = "" And MS6.Row = MS6.Rows - 1 Then
                MS6.Col = 1
                MS6.Text = ""
                Exit Sub
            End If

            If ss = "" And MS6.Row <> MS6.Rows - 1 Then GoTo m200
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
            ss = VB6.Format(Val(ss), "0.0##")
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)

            ' Unlike the force editor, a zero start is allowed whatever the options.
            If Val(ss) < 0 Then
                Call MsgBox("Привязка должна иметь положительное или нулевое значение!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If

            ' Both button states use >= here, so a start equal to the length is always refused.
            If Combo6.SelectedIndex = 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
                If Val(ss) >= Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If
            If Val(ss) >= Val(Text1(2).Text) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Combo6.SelectedIndex <> 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If
            MS6.Text = ss
            MS6.CellBackColor = Color.White
            ' The accepted start is kept in val1 for the length check below, because ss is reused
            ' for the next prompt.
            val1 = ss
m300:
            MS6.Col = 3
            ss = InputBox("Задайте длину участка действия , м", "Распределенная нагрузка")
            If ss = "" And MS6.Row = MS6.Rows - 1 Then
                MS6.Col = 1
                MS6.Text = ""
                Exit Sub
            End If
            If ss = "" And MS6.Row <> MS6.Rows - 1 Then GoTo m300
            ' If start plus length goes past the span, the length is cut to span minus start and
            ' the loop runs again to reformat it; the second pass then exits. Example with span 6
            ' and start 4: length 3 gives 7 > 6, so the length becomes 2.0.
            Do
                k = InStr(1, ss, ",", CompareMethod.Text)
                If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
                ss = VB6.Format(Val(ss), "0.0##")
                k = InStr(1, ss, ",", CompareMethod.Text)
                If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
                ' Both sides are rounded to 3 decimals so that floating-point sums such as 4.1 +
                ' 1.9 are not judged larger than 6.
                If Math.Round(Val(val1) + Val(ss), 3, MidpointRounding.AwayFromZero) <= Math.Round(Val(Text1(2).Text), 3, MidpointRounding.AwayFromZero) Then
                    Exit Do
                Else
                    ss = VB6.Format(Val(Text1(2).Text) - Val(val1), "0.0##")
                    Call MsgBox("Участок вышел за границы пролета, длина участка уменьшена до края пролета.", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                End If
            Loop

            MS6.Text = ss
            MS6.CellBackColor = Color.White
            MS6.Col = 4
            i = CShort(MsgBox("Нагрузка постоянная (длительная) ?", MsgBoxStyle.YesNo, "Сосредоточенная сила"))
            If i = 6 Then
                MS6.Text = "0"
            Else
                MS6.Text = "1"
            End If
            MS6.Col = 0
            MS6.Text = Str(MS6.Row)
            ' Unlike MS1, no second grid is resized to match here.
            If MS6.Row = MS6.Rows - 1 Then
                MS6.Rows = MS6.Rows + 1
            End If
        End If

        ' zapoms6 is called here, followed by the same chain as the force editor.
        Call zapoms6()
        Call pro()
        Call m_obn()
        Call ris1()
        Call risq()
        Call ch3jk()
        If ikons = 0 Then Call rism()

    End Sub
    ''' <summary>
    ''' Columns here are number, moment and position only. There is no load-type question, and
    ''' deletion shifts three columns.
    ''' </summary>
    Private Sub MS4_dblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MS4.DblClick
        Dim kol, prebuzkol, k, i As Short
        MS4.Col = 1
        ss = InputBox("Задайте расчетное значение сосредоточенного крутящего момента (0-убрать момент), тм", "Крутящий момент")
        If ss = "" Or Val(ss) = 0 And MS4.Row = MS4.Rows - 1 Then
            Exit Sub
        End If
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        ss = VB6.Format(Val(ss), "0.0##")
        k = InStr(1, ss, ",", CompareMethod.Text)
        If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
        If ss = "" Or Val(ss) = 0 And MS4.Row = MS4.Rows - 1 Then
            Exit Sub
        End If

        If Val(ss) = 0 Then
            prebuzkol = MS4.Row + 1
            For kol = prebuzkol To MS4.Rows - 1
                For i = 0 To 2
                    MS4.Col = CInt(i)
                    MS4.Row = kol
                    ss = MS4.Text
                    MS4.Row = kol - 1
                    If i = 0 Then
                        MS4.Text = Str(MS4.Row)
                    Else
                        MS4.Text = ss
                        MS4.CellBackColor = Color.White
                    End If
                Next i
            Next kol

            MS4.Col = 0
            MS4.Text = ""
            MS4.CellBackColor = Color.White
            MS4.Rows = MS4.Rows - 1
        Else
            MS4.Text = ss
m200:
            MS4.Col = 2
            ss = InputBox("Задайте привязку от опоры (края консоли) слева, м", "Крутящий момент")
            If ss = "" And MS4.Row = MS4.Rows - 1 Then
                MS4.Col = 1
                MS4.Text = ""
                Exit Sub
            End If

            If ss = "" And MS4.Row <> MS4.Rows - 1 Then GoTo m200
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
            ss = VB6.Format(Val(ss), "0.0##")
            k = InStr(1, ss, ",", CompareMethod.Text)
            If k > 0 Then ss = VB.Left(ss, k - 1) + "." + VB.Right(ss, Len(ss) - k)
            ' The position rules are the same as for point forces: zero only with Option7(6), and
            ' an equal-to-length position only where the > tests apply.
            If Val(ss) <= 0 And Option7(6).Checked = False Then
                Call MsgBox("Привязка должна иметь положительное значение!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Val(ss) < 0 And Option7(6).Checked = True Then
                Call MsgBox("Привязка должна иметь положительное или нулевое значение!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Combo6.SelectedIndex = 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
                If Val(ss) > Val(Text1(2).Text) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    Call MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If

            If Val(ss) > Val(Text1(2).Text) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше либо равна длине пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                GoTo m200
            End If
            If Combo6.SelectedIndex <> 0 Then
                If Val(ss) >= Val(Text1(2).Text) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    Call MsgBox("Привязка должна быть меньше длины пролета!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Неверное значение")
                    GoTo m200
                End If
            End If
            MS4.Text = ss
            MS4.CellBackColor = Color.White
            MS4.Col = 0
            MS4.Text = Str(MS4.Row)
            If MS4.Row = MS4.Rows - 1 Then
                MS4.Rows = MS4.Rows + 1
            End If
        End If

        ' After a torque edit, rist is called instead of the risq, ch3jk and rism calls used by
        ' the load editors.
        Call zapoms4()
        Call pro()
        Call m_obn()
        Call ris1()
        Call rist()

    End Sub
End Class
End Namespace
