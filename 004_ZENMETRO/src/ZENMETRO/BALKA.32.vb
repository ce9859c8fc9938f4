' Checks the column-2 values of four grids against the limit typed in Text1(2), and picks two end
' values for the current span. pro scans MS1, MS6, MS5 and MS4 in that order. Each checked cell is
' painted white, then red when its value breaks the rule set by Combo6, the Option7 buttons and
' _Toolbar3_Button6. After any grid with a red cell, pro warns, calls that grid's zapoms routine
' and fires a Command9 click. For MS6 it also cuts column 3 so start plus length stays within the
' limit. rkorr sets qmsle and qmspr from shared state such as itrpro, irisq, jmm and jmm_.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    Public WithEvents MS4 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents Ch4 As System.Windows.Forms.CheckBox
    Public WithEvents Ch3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Button array whose click handler pro calls directly, using item 7, 12, 10 or 8 for the MS1,
    ''' MS6, MS5 and MS4 grids.
    ''' </summary>
    Public WithEvents Command9 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray

    ''' <summary>
    ''' Runs four nearly identical passes, one per grid, linked by labels y, Y1 and Y2. The shared
    ''' flag kmlr is reset to 0 before each pass, so each warning reports only its own grid.
    ''' </summary>
    Private Sub pro()
        Dim i, j, row, col As Short
        Dim s3 As String

        ' When kfw equals 9960, no grid is recoloured or checked.
        If kfw = 9960 Then Exit Sub

        kmlr = 0

        ' A grid with two rows has no row in the loop range 1 to Rows - 2, so its pass is skipped.
        If MS1.Rows = 2 Then GoTo y
        row = MS1.Row
        col = MS1.Col

        MS1.Col = 2

        ' Row 0 and the final row are never tested or recoloured. Every tested cell is first reset
        ' to white, so a fixed value loses its old red mark.
        For i = 1 To MS1.Rows - 2
            MS1.Row = i
            MS1.CellBackColor = System.Drawing.Color.White
            ss = MS1.Text
            ' With Combo6 at index 0 and Option7(7) checked, the toolbar button picks the
            ' comparison. For a limit of 6, a value of 6 turns red only when the button is
            ' unchecked; 6.5 turns red either way.
            If Combo6.SelectedIndex = 0 Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    MS1.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
                If (Val(ss) > Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    MS1.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
            If (Val(ss) > Val(Text1(2).Text)) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS1.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS1.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            ' With any other Combo6 index, a value at or past the limit is red unless Option7(6)
            ' or Option7(12) is checked; those two cases are handled by the tests just above.
            If (Combo6.SelectedIndex <> 0) Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    MS1.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
        Next i

        ' The grid's zapoms routine runs before the Command9 click handler is called.
        If kmlr = 1 Then
            MsgBox("Ошибки в привязках сил !", MsgBoxStyle.Exclamation, "Нагрузки")
            Call zapoms1()
            'З А Г Р У З К А
            Call Command9_Click(Command9.Item(7), New System.EventArgs())
        End If

y:      kmlr = 0
        If MS6.Rows = 2 Then GoTo Y1
        row = MS6.Row : col = MS6.Col
        For i = 1 To MS6.Rows - 2
            ' Col is set back to 2 on every pass, because the end of the loop leaves the grid on
            ' column 3.
            MS6.Col = 2
            MS6.Row = i
            MS6.CellBackColor = System.Drawing.Color.White
            ss = MS6.Text
            If Combo6.SelectedIndex = 0 Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    MS6.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    MS6.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
            If (Val(ss) >= Val(Text1(2).Text)) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS6.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS6.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Combo6.SelectedIndex <> 0) Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    MS6.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If

            ' Column 2 is kept as the start and column 3 read as the length. Example: with limit
            ' 10, start 7.5 and length 4, the sum 11.5 exceeds 10, so the length becomes "2.5".
            s3 = ss
            MS6.Col = 3 : ss = MS6.Text
            If (Val(s3) + Val(ss) > Val(Text1(2).Text)) Then
                ss = VB6.Format(Val(Text1(2).Text) - Val(s3), "0.0##")
                ' VB6.Format can emit a comma decimal under some locales, while Val reads only a
                ' period. The comma is swapped for a period before parsing, and again after
                ' reformatting.
                j = InStr(1, ss, ",")
                If j > 0 Then ss = Microsoft.VisualBasic.Left(ss, j - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - j)
                ss = VB6.Format(Val(ss), "0.0##")
                j = InStr(1, ss, ",")
                If j > 0 Then ss = Microsoft.VisualBasic.Left(ss, j - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - j)
                ' A start at or past the limit gives zero or less, so the cell is left unchanged
                ' in that case.
                If Val(ss) > 0 Then MS6.Text = ss
            End If

        Next i

        If kmlr = 1 Then
            MsgBox("Ошибки в привязках участков с распределенной нагрузкой!", MsgBoxStyle.Exclamation, "Нагрузки")
            Call zapoms6()
            'З А Г Р У З К А
            Call Command9_Click(Command9.Item(12), New System.EventArgs())
        End If

Y1:     kmlr = 0
        If MS5.Rows = 2 Then GoTo Y2
        row = MS5.Row : col = MS5.Col
        MS5.Col = 2
        For i = 1 To MS5.Rows - 2
            MS5.Row = i
            MS5.CellBackColor = System.Drawing.Color.White
            ss = MS5.Text
            If Combo6.SelectedIndex = 0 Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    MS5.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
                If (Val(ss) > Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    MS5.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
            If (Val(ss) > Val(Text1(2).Text)) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS5.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS5.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Combo6.SelectedIndex <> 0) Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    MS5.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
        Next
        If kmlr = 1 Then
            MsgBox("Ошибки в привязках сосредоточенного изгибающего момент !", MsgBoxStyle.Exclamation, "Нагрузки")
            Call zapoms5()
            'З А Г Р У З К А
            Call Command9_Click(Command9.Item(10), New System.EventArgs())
        End If

Y2:     kmlr = 0
        ' MS4 is the last grid, so an empty MS4 simply ends the routine.
        If MS4.Rows = 2 Then Exit Sub
        row = MS4.Row : col = MS4.Col
        MS4.Col = 2
        For i = 1 To MS4.Rows - 2
            MS4.Row = i
            MS4.CellBackColor = System.Drawing.Color.White
            ss = MS4.Text
            If Combo6.SelectedIndex = 0 Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = False Then
                    MS4.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
                If (Val(ss) > Val(Text1(2).Text)) And Option7(7).Checked = True And _Toolbar3_Button6.Checked = True Then
                    MS4.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
            If (Val(ss) > Val(Text1(2).Text)) And Option7(12).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS4.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = True And _Toolbar3_Button6.Checked = True Then
                MS4.CellBackColor = System.Drawing.Color.Red
                kmlr = 1
            End If
            If (Combo6.SelectedIndex <> 0) Then
                If (Val(ss) >= Val(Text1(2).Text)) And Option7(6).Checked = False And Option7(12).Checked = False Then
                    MS4.CellBackColor = System.Drawing.Color.Red
                    kmlr = 1
                End If
            End If
        Next
        If kmlr = 1 Then
            MsgBox("Ошибки в привязках сосредоточенного крутящего момента !", MsgBoxStyle.Exclamation, "Нагрузки")
            Call zapoms4()
            'З А Г Р У З К А
            Call Command9_Click(Command9.Item(8), New System.EventArgs())
        End If

    End Sub
    ''' <summary>
    ''' Sets qmsle and qmspr for itrpro 7 through 11. Both stay 0 for other itrpro values, and for
    ''' irisq values other than 1 or 2.
    ''' </summary>
    Private Sub rkorr()
        qmsle = 0 : qmspr = 0
        If itrpro = 7 And Val(st12(2, 6)) > 0 And Check2(2).Checked = False Then
            ' In each block the irisq = 1 line runs second, so it overwrites the first line when
            ' irisq is 1. The final values therefore come from jmm_ (or qmz1) for irisq 1, and
            ' from jmm (or qmz1_all) for irisq 2.
            If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmsle = -qmz1_all : qmspr = jmm(1)
            If irisq = 1 Then qmsle = -qmz1 : qmspr = jmm_(1)
        End If
        ' Checking Check2(2) moves both indexes up by one. For itrpro 7 this gives jmm(1) and
        ' jmm(2), against 0 or -qmz1 and jmm(1) when unchecked.
        If itrpro = 7 And Check2(2).Checked = True Then
            If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmsle = jmm(1) : qmspr = jmm(2)
            If irisq = 1 Then qmsle = jmm_(1) : qmspr = jmm_(2)
        End If
        If itrpro = 7 And Val(st12(2, 6)) = 0 And Check2(2).Checked = False Then
            If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmsle = 0 : qmspr = jmm(1)
            If irisq = 1 Then qmsle = 0 : qmspr = jmm_(1)
        End If
        If itrpro > 7 And itrpro < 12 And Check2(2).Checked = True Then
            ' Example: itrpro 9 with Check2(2) checked picks indexes 3 and 4; unchecked, it picks
            ' 2 and 3.
            If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmsle = jmm(itrpro - 6) : qmspr = jmm(itrpro - 5)
            If irisq = 1 Then qmsle = jmm_(itrpro - 6) : qmspr = jmm_(itrpro - 5)
        End If
        If itrpro > 7 And itrpro < 12 And Check2(2).Checked = False Then
            If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmsle = jmm(itrpro - 7) : qmspr = jmm(itrpro - 6)
            If irisq = 1 Then qmsle = jmm_(itrpro - 7) : qmspr = jmm_(itrpro - 6)
        End If
        ' Applies only when Combo6's number equals itrpro - 6, for example Combo6 "3" with itrpro
        ' 9. It replaces qmspr only, and only while Check2(3) is unchecked: with -qmz2_all or
        ' -qmz2 when st12(2, 12) is positive, or with 0 when it is zero.
        If Val(Combo6.Text) = itrpro - 6 Then
            If Val(st12(2, 12)) > 0 And Check2(3).Checked = False Then
                If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmspr = -qmz2_all
                If irisq = 1 Then qmspr = -qmz2
            End If
            If Val(st12(2, 12)) = 0 And Check2(3).Checked = False Then
                If (Ch3.Checked = True And Ch4.Checked = True And irisq = 1) Or irisq = 2 Then qmspr = 0
                If irisq = 1 Then qmspr = 0
            End If
        End If
    End Sub

End Class
End Namespace
