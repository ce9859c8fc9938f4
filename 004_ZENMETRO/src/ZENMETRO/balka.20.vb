' Copies grid contents into one of several per-slot grids on formq and formt, and keeps typed
' numbers in point-decimal form. It also runs timers for deferred redrawing, an unlock countdown
' and a file lock check. The target slot is the first checked Option7 button from 6 to 12. The
' copy routines walk rows from 1 and set Row and Col on both grids before each cell, because cell
' access goes through the current cell. The TextChanged handlers of Text10, Text14, Text16,
' Text100, Text140 and Text160 clean the text, then run zapomq, ris1, risq, ch3jk and rism in a
' fixed order unless iris1uu is 1.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies this form's MS5 into formq.MS5 at the index of the first checked Option7 button,
    ''' taking both text and CellBackColor for columns 0 to 3.
    ''' </summary>
    Private Sub zapoms5()
        Dim i, j, in6, in7 As Short
        ' Only the first checked button among Option7(6) to Option7(12) picks the target, and the
        ' GoTo after the copy leaves the loop; with none checked nothing is copied. Example: with
        ' Option7(9) checked, formq.MS5(9) gets the copy.
        For i = 6 To 12
            If Option7(i).Checked = True Then
                ' MS5 is hidden while its cursor walks every cell. Its current row and column are
                ' saved here and restored at the end, so its selection is the same after the copy
                ' as before.
                MS5.Visible = False
                in6 = MS5.Row
                in7 = MS5.Col
                ' Cutting the target to one row and then growing it to the source's count leaves
                ' it with exactly as many rows as MS5 before the fill starts.
                formq.MS5.Item(i).Rows = 1
                formq.MS5.Item(i).Rows = MS5.Rows
                ' Row 0 is not copied, so the target keeps its own first row; with MS5.Rows = 1
                ' the loop body never runs.
                For j = 1 To MS5.Rows - 1
                    formq.MS5.Item(i).Row = j
                    MS5.Row = j
                    ' Text and CellBackColor act on the current cell of each grid, so Row and Col
                    ' are set on both grids before every read and write.
                    formq.MS5.Item(i).Col = 0
                    MS5.Col = 0
                    formq.MS5.Item(i).Text = MS5.Text
                    formq.MS5.Item(i).CellBackColor = MS5.CellBackColor
                    formq.MS5.Item(i).Col = 1
                    MS5.Col = 1
                    formq.MS5.Item(i).Text = MS5.Text
                    formq.MS5.Item(i).CellBackColor = MS5.CellBackColor
                    formq.MS5.Item(i).Col = 2
                    MS5.Col = 2
                    formq.MS5.Item(i).Text = MS5.Text
                    formq.MS5.Item(i).CellBackColor = MS5.CellBackColor
                    formq.MS5.Item(i).Col = 3
                    MS5.Col = 3
                    formq.MS5.Item(i).Text = MS5.Text
                    formq.MS5.Item(i).CellBackColor = MS5.CellBackColor
                Next j
                MS5.Row = in6
                MS5.Col = in7
                MS5.Visible = True
                GoTo nn17
            End If
        Next i
nn17:
    End Sub

    ''' <summary>
    ''' Same copy as zapoms5 but for MS4 into formq.MS4, with text and back color of columns 0 to 2
    ''' only.
    ''' </summary>
    Private Sub zapoms4()
        Dim i, j, in6, in7 As Short
        For i = 6 To 12
            If Option7(i).Checked = True Then
                MS4.Visible = False
                in6 = MS4.Row
                in7 = MS4.Col
                formq.MS4.Item(i).Rows = 1
                formq.MS4.Item(i).Rows = MS4.Rows
                For j = 1 To MS4.Rows - 1
                    formq.MS4.Item(i).Row = j
                    MS4.Row = j
                    formq.MS4.Item(i).Col = 0
                    MS4.Col = 0
                    formq.MS4.Item(i).Text = MS4.Text
                    formq.MS4.Item(i).CellBackColor = MS4.CellBackColor
                    formq.MS4.Item(i).Col = 1
                    MS4.Col = 1
                    formq.MS4.Item(i).Text = MS4.Text
                    formq.MS4.Item(i).CellBackColor = MS4.CellBackColor
                    formq.MS4.Item(i).Col = 2
                    MS4.Col = 2
                    formq.MS4.Item(i).Text = MS4.Text
                    formq.MS4.Item(i).CellBackColor = MS4.CellBackColor
                Next j
                MS4.Row = in6
                MS4.Col = in7
                MS4.Visible = True
                GoTo nn17
            End If
        Next i
nn17:
    End Sub

    ''' <summary>
    ''' Copies the text of MS2 columns 0 and 1 into formq.MS2 at the first checked Option7 index.
    ''' Colors are not copied and MS2 is neither hidden nor restored, so its current cell ends on
    ''' the last row, column 1.
    ''' </summary>
    Private Sub zapoms2()
        Dim i, j As Short
        For i = 6 To 12
            If Option7(i).Checked = True Then

                formq.MS2.Item(i).Rows = 1
                formq.MS2.Item(i).Rows = MS2.Rows
                For j = 1 To MS2.Rows - 1
                    formq.MS2.Item(i).Row = j
                    MS2.Row = j
                    formq.MS2.Item(i).Col = 0
                    MS2.Col = 0
                    formq.MS2.Item(i).Text = MS2.Text
                    formq.MS2.Item(i).Col = 1
                    MS2.Col = 1
                    formq.MS2.Item(i).Text = MS2.Text
                Next j
                GoTo nn17
            End If
        Next i
nn17:
    End Sub

    ''' <summary>
    ''' Same as zapoms2 for MS3, copying text of columns 0 to 2; MS3's current cell ends on the last
    ''' row, column 2.
    ''' </summary>
    Private Sub zapoms3()
        Dim i, j As Short
        For i = 6 To 12
            If Option7(i).Checked = True Then
                formq.MS3.Item(i).Rows = 1
                formq.MS3.Item(i).Rows = MS3.Rows
                For j = 1 To MS3.Rows - 1
                    formq.MS3.Item(i).Row = j
                    MS3.Row = j
                    formq.MS3.Item(i).Col = 0
                    MS3.Col = 0
                    formq.MS3.Item(i).Text = MS3.Text
                    formq.MS3.Item(i).Col = 1
                    MS3.Col = 1
                    formq.MS3.Item(i).Text = MS3.Text
                    formq.MS3.Item(i).Col = 2
                    MS3.Col = 2
                    formq.MS3.Item(i).Text = MS3.Text
                Next j
                GoTo nn17
            End If
        Next i
nn17:
    End Sub

    ''' <summary>
    ''' Reads from Form4.MS4 instead of this form's grid and writes into formt.MS4 at the first
    ''' checked Option7 index, text of columns 0 to 2 only. Form4.MS4's current cell is left on the
    ''' last row, column 2.
    ''' </summary>
    Private Sub zapoms4_()
        Dim i, j As Short
        For i = 6 To 12
            If Option7(i).Checked = True Then


                formt.MS4.Item(i).Rows = 1
                formt.MS4.Item(i).Rows = Form4.MS4.Rows

                For j = 1 To Form4.MS4.Rows - 1
                    formt.MS4.Item(i).Row = j
                    Form4.MS4.Row = j

                    formt.MS4.Item(i).Col = 0
                    Form4.MS4.Col = 0
                    formt.MS4.Item(i).Text = Form4.MS4.Text
                    formt.MS4.Item(i).Col = 1
                    Form4.MS4.Col = 1
                    formt.MS4.Item(i).Text = Form4.MS4.Text

                    formt.MS4.Item(i).Col = 2
                    Form4.MS4.Col = 2
                    formt.MS4.Item(i).Text = Form4.MS4.Text

                Next j

                GoTo nn17
            End If
        Next i
nn17:
    End Sub

    ''' <summary>
    ''' Same as zapoms4_ for Form4.MS5 into formt.MS5, again copying only columns 0 to 2.
    ''' </summary>
    Private Sub zapoms5_()
        Dim i, j As Short
        For i = 6 To 12
            If Option7(i).Checked = True Then


                formt.MS5.Item(i).Rows = 1
                formt.MS5.Item(i).Rows = Form4.MS5.Rows

                For j = 1 To Form4.MS5.Rows - 1
                    formt.MS5.Item(i).Row = j
                    Form4.MS5.Row = j

                    formt.MS5.Item(i).Col = 0
                    Form4.MS5.Col = 0
                    formt.MS5.Item(i).Text = Form4.MS5.Text
                    formt.MS5.Item(i).Col = 1
                    Form4.MS5.Col = 1
                    formt.MS5.Item(i).Text = Form4.MS5.Text

                    formt.MS5.Item(i).Col = 2
                    Form4.MS5.Col = 2
                    formt.MS5.Item(i).Text = Form4.MS5.Text

                Next j

                GoTo nn17
            End If
        Next i
nn17:
    End Sub
	
	''' <summary>
	''' Turns a comma into a point and removes a sign from Text10, then reruns the calculation
	''' chain; Text14, Text16, Text100, Text140 and Text160 use the same steps.
	''' </summary>
	Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
		' The handler works only while IsInitializing is True; otherwise it returns at once.
		If Me.IsInitializing = False Then Exit Sub
		Dim ik149 As Short
		Dim ss149 As String
        ss149 = Text10.Text
        ' Each assignment to Text10.Text raises this handler again with the new text, so a second
        ' comma is handled by that nested call. Example: "-1,5" becomes "-1.5" here and "1.5" in
        ' the minus step.
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text10.Text = ss149
        End If

		' Any minus in the text makes the first character drop, which removes a leading sign; one
		' character goes per pass.
		ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text10.Text = ss149
        End If
        ' With iris1uu = 1 only the text is cleaned up. Otherwise zapomq, ris1, risq and ch3jk run
        ' in that order, and rism runs only when ikons = 0.
        If iris1uu = 1 Then Exit Sub
        zapomq()
        ris1()
        risq()
        ch3jk()
        If ikons = 0 Then rism()
	End Sub
	
	''' <summary>
	''' Takes the value from a prompt box and turns its first comma into a point. It stores the
	''' answer only when it is not empty, so cancelling the prompt keeps the old text. Setting
	''' Text10.Text runs Text10_TextChanged. Focus then moves to Command9(7), so entering the box
	''' again opens a new prompt.
	''' </summary>
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text10.Text = ss
		Command9.Item(7).Focus()
	End Sub
	
	''' <summary>
	''' Same prompt handling as Text10_Enter, storing into Text100.
	''' </summary>
	Private Sub Text100_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text100.Text = ss
		Command9.Item(7).Focus()
	End Sub
	
    ''' <summary>
    ''' Same prompt handling as Text10_Enter, storing into Text14.
    ''' </summary>
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text14.Text = ss
		Command9.Item(7).Focus()
	End Sub
	
	''' <summary>
	''' Same prompt handling as Text10_Enter, storing into Text140.
	''' </summary>
	Private Sub Text140_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text140.Text = ss
		Command9.Item(7).Focus()
	End Sub
	
	''' <summary>
	''' Same prompt handling as Text10_Enter, storing into Text16.
	''' </summary>
	Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text16.Text = ss
		Command9.Item(7).Focus()
	End Sub
	
	''' <summary>
	''' Same prompt handling as Text10_Enter, storing into Text160.
	''' </summary>
	Private Sub Text160_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		ss = InputBox("Задайте значение", "Исходные данные")
		Dim ik149 As Short
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
        End If
        If ss <> "" Then Text160.Text = ss
		Command9.Item(7).Focus()
	End Sub
    ''' <summary>
    ''' Same comma, sign and recalculation steps as Text10_TextChanged, applied to Text14.
    ''' </summary>
    Private Sub Text14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
        If Me.IsInitializing = False Then Exit Sub
        Dim ik149 As Short
        Dim ss149 As String
        ss149 = Text14.Text
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text14.Text = ss149
        End If

        ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text14.Text = ss149
        End If
        If iris1uu = 1 Then Exit Sub
        zapomq()
        ris1()
        risq()
        ch3jk()
        If ikons = 0 Then rism()

    End Sub

    ''' <summary>
    ''' Same steps as Text10_TextChanged, applied to Text16.
    ''' </summary>
    Private Sub Text16_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.TextChanged
        If Me.IsInitializing = False Then Exit Sub
        Dim ik149 As Short
        Dim ss149 As String
        ss149 = Text16.Text
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text16.Text = ss149
        End If

        ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text16.Text = ss149
        End If
        If iris1uu = 1 Then Exit Sub
        zapomq()
        ris1()
        risq()
        ch3jk()
        If ikons = 0 Then rism()

    End Sub
	
	''' <summary>
	''' Same steps as Text10_TextChanged, applied to Text100.
	''' </summary>
	Private Sub Text100_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text100.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		
		Dim ik149 As Short
		Dim ss149 As String
        ss149 = Text100.Text
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text100.Text = ss149
        End If
		
		ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text100.Text = ss149
        End If
		
        If iris1uu = 1 Then Exit Sub
		zapomq()
		ris1()
		risq()

	    ch3jk()
        If ikons = 0 Then rism()
	End Sub
	
	''' <summary>
	''' Same steps as Text10_TextChanged, applied to Text140.
	''' </summary>
	Private Sub Text140_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text140.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		Dim ik149 As Short
		Dim ss149 As String
        ss149 = Text140.Text
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text140.Text = ss149
        End If
		
		ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text140.Text = ss149
        End If
		
        If iris1uu = 1 Then Exit Sub
		zapomq()
		ris1()
		risq()
        ch3jk()
        If ikons = 0 Then rism()

    End Sub
	
	''' <summary>
	''' Same steps as Text10_TextChanged, applied to Text160.
	''' </summary>
	Private Sub Text160_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text160.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		Dim ik149 As Short
		Dim ss149 As String
        ss149 = Text160.Text
        ik149 = InStr(1, ss149, ",")
        If ik149 > 0 Then
            ss149 = Strings.Left(ss149, ik149 - 1) & "." & Strings.Right(ss149, Len(ss149) - ik149)
            Text160.Text = ss149
        End If

		ik149 = InStr(1, ss149, "-")
        If ik149 > 0 Then
            ss149 = Strings.Right(ss149, Len(ss149) - 1)
            Text160.Text = ss149
        End If
		
        If iris1uu = 1 Then Exit Sub
		zapomq()
		ris1()
		risq()
	    ch3jk()
        If ikons = 0 Then rism()
    End Sub
	
	''' <summary>
	''' Unlike Text10 and its peers, the text is rewritten only when it holds a comma, and then
	''' rounded to at most one decimal; no sign removal or recalculation follows.
	''' </summary>
	Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		
		Dim ik149 As Short
		
        ss = Text20.Text
		
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            ' Val reads only a point as decimal separator, while Format writes the culture's
            ' separator, so the result may hold a comma again and is converted once more below.
            ' Example: "1,26" becomes "1.26", then "1.3".
            ss = VB6.Format(Val(ss), "0.#")
            ik149 = InStr(1, ss, ",")
            If ik149 > 0 Then
                ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            End If
            ' The new text has no comma, so the TextChanged this assignment raises leaves it
            ' unchanged.
            Text20.Text = ss
        End If
	End Sub
	
	Private Sub Text21_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		
		Dim ik149 As Short
		
        ss = Text21.Text
		
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            ' The "0.0" format always writes one decimal: "1,26" gives "1.3" and "2,5" gives
            ' "2.5".
            ss = VB6.Format(Val(ss), "0.0")
            ik149 = InStr(1, ss, ",")
            If ik149 > 0 Then
                ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            End If
            Text21.Text = ss
        End If
		
	End Sub
	
	Private Sub Text22_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		
		Dim ik149 As Short
		
        ss = Text22.Text
		
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            ' Same rounding as Text21, to one fixed decimal, and only when a comma was typed.
            ss = VB6.Format(Val(ss), "0.0")
            ik149 = InStr(1, ss, ",")
            If ik149 > 0 Then
                ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            End If
            Text22.Text = ss
        End If
	End Sub
	
	' Rsw of the stirrups, picked from the list or typed; less_ reads it with Val before a
	' calculation, so a typed comma becomes a point as in Text20 to Text22.
	Private Sub Combo4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.TextChanged
		If Me.IsInitializing = False Then Exit Sub
		
		Dim ik149 As Short
		
        ss = Combo4.Text
		
        ik149 = InStr(1, ss, ",")
        If ik149 > 0 Then
            ss = Strings.Left(ss, ik149 - 1) & "." & Strings.Right(ss, Len(ss) - ik149)
            Combo4.Text = ss
            ' Replacing Text moves the caret, so it is put after the last character to let typing
            ' continue at the end.
            Combo4.SelectionStart = Len(ss)
        End If
	End Sub
	
	Private Sub Text26_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Click
		' Text26 is a control array, and only a click on element 0 is passed to hrthdcd_Click with
		' fresh EventArgs; other elements do nothing.
		Dim Index As Short = Text26.GetIndex(eventSender)
		If Index = 0 Then
			hrthdcd_Click(hrthdcd, New System.EventArgs())
		End If
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		' The timer stops itself first, so the work below runs once each time it is enabled.
		Timer1.Enabled = False
        ' tmrtmr picks the source of qmtrans_tt: 1 takes qmtrans_tm, 2 takes qmtrans_tq, and any
        ' other value keeps it unchanged.
        If tmrtmr = 1 Then qmtrans_tt = qmtrans_tm
        If tmrtmr = 2 Then qmtrans_tt = qmtrans_tq
        ' With tmrtmr = 1, ch3jk runs first, then rism when ikons = 0 or risq otherwise. Every
        ' other value runs risq alone. rist runs last on both paths.
        If tmrtmr = 1 Then
            ch3jk()
            If ikons = 0 Then
                rism()
            Else
                risq()
            End If
            rist()
        Else
            risq()
            rist()
        End If
	End Sub
	
	
	Private Sub Timer10_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer10.Tick
		' Counts dott down by one per tick and shows it on kl. At 0 the timer stops and the
		' frames, menus, command buttons, toolbar and SB1 are enabled or shown.
		If dott = 0 Then
			Timer10.Enabled = False
			kl.Text = "Ключ"
			Frame1.Enabled = True
			Frame2.Enabled = True
			Frame3.Enabled = True
            Frame8.Item(1).Enabled = True
            Frame5.Enabled = True
            Frame7.Enabled = True
			mnuplt.Visible = True
			mnufile.Visible = True
			mnbe.Visible = True
			mntre.Visible = True
			mn_progib1.Visible = True
			frgr.Visible = True
			dop.Visible = True
			poper.Visible = True
			dsf.Visible = True
			mnuspravka1.Visible = True
			cmdrasch.Item(0).Visible = True
			SB1.Enabled = True
			Command9.Item(1).Enabled = True
			Command9.Item(4).Enabled = True
			Command9.Item(9).Enabled = True
			Command9.Item(0).Enabled = True
			Toolbar4.Enabled = True
			Command7.Enabled = True
			Frame1.Enabled = True
			
			' The text put in Text28 and the mutex name depend on whether kl is visible. Command()
			' = "" means no command-line arguments, and only then is the named mutex created, the
			' 1 asking for initial ownership.
			If kl.Visible = True Then
				Text28.Text = "ok!"
                If Command() = "" Then mutexvalue = CreateMutex(0, 1, "ZENMETRO-RJS_ok!")
			Else
				Text28.Text = "ok"
                If Command() = "" Then mutexvalue = CreateMutex(0, 1, "ZENMETRO-RJS_ok")
			End If
			' Form5 is shown and hidden at once, leaving it loaded but off screen before focus
			' comes back here.
			Form5.Show()
			Form5.Hide()
			Me.Focus()
			
		Else
            ' Example: dott = 3 shows three dashes, ">" and " 3", since Str puts a space before a
            ' non-negative number. The next ticks show 2 and 1 before the controls are enabled.
            kl.Text = "Ключ...(ожидайте" & New String("-"c, CInt(dott)) & ">" & Str(dott) & ")" '(ожидайте--->10)
			dott = dott - 1
		End If
	End Sub
	
	Private Sub Timer11_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer11.Tick
		' Disabled first, so the lock check runs only once.
		Timer11.Enabled = False
        ' Only an error opening or locking the file, that is another copy holding it, reaches label
        ' 5, where Timer12(0) ends this copy.
        On Error GoTo 5
        ' Output mode creates the file or truncates an existing one. It is not closed here, so
        ' file number 11 stays in use and locked.
        If Command() = "" Then FileOpen(11, shomedir & "zag", OpenMode.Output) : Lock(11)
        ' Returning here on success keeps label 5 for the error path only; when arguments were
        ' given no file is opened and this is reached directly.
        Exit Sub
5:
		Timer12.Item(0).Enabled = True
	End Sub
End Class
End Namespace
