' Handlers and helpers of the beam form: they compute span bending moments from point and
' distributed loads, fill the result grids, pick the governing value, swap the two beam entries
' and shut the program down. The moment code reads span length, load position and section position
' from shared fields such as qpril, isq, qsc and qrtx1, and adds into qrtq. Numbers pass between
' grids, text boxes and Val as text. Val reads only a period as the decimal sign, and VB6.Format
' may write a comma under the current culture, so the first comma is turned into a period before
' parsing and after formatting.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports AxMSFlexGridLib
Imports System.Drawing
Imports System.Drawing.Printing
Imports FileSystemObject = Scripting.FileSystemObject
Imports System.Management
Imports System.Runtime.InteropServices.Marshal

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Keeps the larger of the value already shown in each Text8 box and the new value in s80 or
	''' s81, then colours the box green up to 0.9, yellow above 0.9 up to 1.0 and red above 1.0.
	''' Example: box "Ma:0,85" and s80 "0,95" become 0.85 and 0.95, so 0.95 is kept, the box turns
	''' yellow and reads "Ma:0.95".
	''' </summary>
	Private Sub ss880()
		Option6.Checked = True
		Dim j_, j_1 As Short
		Dim s_0_1, s_1_1 As String
		' Only the first comma is replaced, so s80 must hold a single number.
		j_ = InStr(1, s80, ",", CompareMethod.Text)
		If j_ > 0 Then s80 = VB.Left(s80, j_ - 1) & "." & VB.Right(s80, Len(s80) - j_)
		s_0_1 = Text8.Item(0).Text
		j_ = InStr(1, s_0_1, ",", CompareMethod.Text)
		If j_ > 0 Then s_0_1 = VB.Left(s_0_1, j_ - 1) & "." & VB.Right(s_0_1, Len(s_0_1) - j_)
		' Drops the three-character "Ma:" prefix that this method writes back; box text shorter
		' than three characters cannot be cut this way.
		s_0_1 = VB.Right(s_0_1, Len(s_0_1) - 3)
		If Val(s80) > Val(s_0_1) Then s_0_1 = s80
		If Val(s_0_1) <= 0.9 Then Text8.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
		If Val(s_0_1) > 0.9 And Val(s_0_1) <= 1.0# Then Text8.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 0))
		If Val(s_0_1) > 1.0# Then Text8.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
		Text8.Item(0).Text = "Ma:" & VB6.Format(Val(s_0_1), "0.00")
		' Same steps for the second box, with s81 and the "Mb:" prefix.
		j_ = InStr(1, s81, ",", CompareMethod.Text)
		If j_ > 0 Then s81 = VB.Left(s81, j_ - 1) & "." & VB.Right(s81, Len(s81) - j_)
		s_1_1 = Text8.Item(1).Text
		j_ = InStr(1, s_1_1, ",", CompareMethod.Text)
		If j_ > 0 Then s_1_1 = VB.Left(s_1_1, j_ - 1) & "." & VB.Right(s_1_1, Len(s_1_1) - j_)
		s_1_1 = VB.Right(s_1_1, Len(s_1_1) - 3)
		If Val(s81) > Val(s_1_1) Then s_1_1 = s81
		If Val(s_1_1) <= 0.9 Then Text8.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 255, 0))
		If Val(s_1_1) > 0.9 And Val(s_1_1) <= 1.0# Then Text8.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 0))
		If Val(s_1_1) > 1.0# Then Text8.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
		Text8.Item(1).Text = "Mb:" & VB6.Format(Val(s_1_1), "0.00")
	End Sub

	''' <summary>
	''' Copies the grids of the set chosen by itrans_ms from formq and formt into this form's MS2
	''' and MS3 and into Form4's MS4 and MS5, cell by cell through the current Row and Col. Only
	''' columns 0 and 1 are copied for MS2 and columns 0 to 2 for the others.
	''' </summary>
	Private Sub ms_tr()
		Dim ite, i_ As Short
		Dim s_ As String
		ite = itrans_ms
		' Shrinking to the header row first drops the old data rows, so no stale cells are left
		' when the row count is set to match the source.
		MS2.Rows = 1
		MS2.Rows = formq.MS2.Item(ite).Rows
		' Row 0 is the header and is not copied.
		For i_ = 1 To formq.MS2.Item(ite).Rows - 1
			formq.MS2.Item(ite).Row = i_
			MS2.Row = i_
			formq.MS2.Item(ite).Col = 0
			MS2.Col = 0
			MS2.Text = formq.MS2.Item(ite).Text
			formq.MS2.Item(ite).Col = 1
			MS2.Col = 1
			MS2.Text = formq.MS2.Item(ite).Text
		Next 
		MS3.Rows = 1
		MS3.Rows = formq.MS3.Item(ite).Rows
		For i_ = 1 To formq.MS3.Item(ite).Rows - 1
			formq.MS3.Item(ite).Row = i_
			MS3.Row = i_
			formq.MS3.Item(ite).Col = 0
			MS3.Col = 0
			MS3.Text = formq.MS3.Item(ite).Text
			formq.MS3.Item(ite).Col = 1
			MS3.Col = 1
			MS3.Text = formq.MS3.Item(ite).Text
			formq.MS3.Item(ite).Col = 2
			MS3.Col = 2
			MS3.Text = formq.MS3.Item(ite).Text
		Next 
		Form4.MS4.Rows = 1
		Form4.MS4.Rows = formt.MS4.Item(ite).Rows
		For i_ = 1 To formt.MS4.Item(ite).Rows - 1
			formt.MS4.Item(ite).Row = i_
			Form4.MS4.Row = i_
			formt.MS4.Item(ite).Col = 0
			Form4.MS4.Col = 0
			Form4.MS4.Text = formt.MS4.Item(ite).Text
			formt.MS4.Item(ite).Col = 1
			Form4.MS4.Col = 1
			Form4.MS4.Text = formt.MS4.Item(ite).Text
			formt.MS4.Item(ite).Col = 2
			Form4.MS4.Col = 2
			Form4.MS4.Text = formt.MS4.Item(ite).Text
		Next 
		Form4.MS5.Rows = 1
		Form4.MS5.Rows = formt.MS5.Item(ite).Rows
		For i_ = 1 To formt.MS5.Item(ite).Rows - 1
			formt.MS5.Item(ite).Row = i_
			Form4.MS5.Row = i_
			formt.MS5.Item(ite).Col = 0
			Form4.MS5.Col = 0
			Form4.MS5.Text = formt.MS5.Item(ite).Text
			formt.MS5.Item(ite).Col = 1
			Form4.MS5.Col = 1
			Form4.MS5.Text = formt.MS5.Item(ite).Text
			formt.MS5.Item(ite).Col = 2
			Form4.MS5.Col = 2
			Form4.MS5.Text = formt.MS5.Item(ite).Text
		Next 
	End Sub

	''' <summary>
	''' Writes the governing value among qrmaxv1, qrmaxv2, qrmaxn1 and qrmaxn2 into Text1(26) as its
	''' absolute value times 1000, rounded to a whole number. qhh1 is set to Text1(0) minus
	''' Text1(20)/100 for the "1" values or Text1(25)/100 for the "2" values. Example: v1 = 0.012,
	''' v2 = -0.010, n1 = -0.015, n2 = 0.014 gives 12, then 15 from n1 with Text1(20), and n2's 14
	''' does not replace it.
	''' </summary>
	Private Sub m_clh0()
		' qrmaxv1 wins only when it is not negative and at least as large in size; otherwise
		' qrmaxv2 is taken, whatever its sign.
		If System.Math.Abs(qrmaxv1) >= System.Math.Abs(qrmaxv2) And qrmaxv1 >= 0 Then
			Text1.Item(26).Text = VB6.Format(System.Math.Abs(qrmaxv1) * 1000, "0")
			qhh1 = Val(Text1.Item(0).Text) - Val(Text1.Item(20).Text) / 100
		Else
			Text1.Item(26).Text = VB6.Format(System.Math.Abs(qrmaxv2) * 1000, "0")
			qhh1 = Val(Text1.Item(0).Text) - Val(Text1.Item(25).Text) / 100
		End If
		' Later checks compare with the rounded text, and on a tie the later value wins.
		If System.Math.Abs(qrmaxn1) * 1000 >= Val(Text1.Item(26).Text) And qrmaxn1 <= 0 Then
			Text1.Item(26).Text = VB6.Format(System.Math.Abs(qrmaxn1) * 1000, "0")
			qhh1 = Val(Text1.Item(0).Text) - Val(Text1.Item(20).Text) / 100
		End If
		' Unlike qrmaxn1, qrmaxn2 is taken whatever its sign.
		If System.Math.Abs(qrmaxn2) * 1000 >= Val(Text1.Item(26).Text) Then
			Text1.Item(26).Text = VB6.Format(System.Math.Abs(qrmaxn2) * 1000, "0")
			qhh1 = Val(Text1.Item(0).Text) - Val(Text1.Item(25).Text) / 100
		End If
	End Sub

    ''' <summary>
    ''' Adds the moment that each point load in MS1 and each distributed load in MS6 causes at
    ''' section qrtx into qrtq, using simply supported span formulas over length qpril. It also
    ''' writes each load's midspan moment and a coefficient row into MS3 or into Form4.MS4.
    ''' </summary>
    Private Sub rism2()
        'прямоугольная нагрузка


        Dim i_, j_, konsol As Short
        Dim qisp, qrra, qrra1, qrtx2, s, s1, s2, qnagr, qnagr1 As Double
        ' Both loops run only when both toolbar buttons are pressed.
        If _Toolbar3_Button1.Checked And _Toolbar3_Button4.Checked Then
            ' Rows 1 to Rows-2 are read, skipping the header and the last row.
            For i_ = 1 To MS1.Rows - 2
                MS1.Row = i_
                MS1.Col = 3
                ' With irisq = 1, column 3 marks each load as type "0" or "1"; a row is used only
                ' if Ch3 or Ch4 respectively is checked.
                If MS1.Text = "0" And irisq = 1 And Not Ch3.Checked Then Continue For
                If MS1.Text = "1" And irisq = 1 And Not Ch4.Checked Then Continue For
                MS1.Col = 2
                qrra = Val(MS1.Text)
                MS1.Col = 1
                qprip = Val(MS1.Text)
                ' The section position comes from isq and qsc unless qrtx1 holds a non-zero
                ' override.
                qrtx = (isq - 30) * qsc
                If qrtx1 <> 0 Then qrtx = qrtx1
                ' For load P at a on span L: P(L-a)x/L left of the load, Pa(L-x)/L right of it.
                ' qrtq is only added to, so it keeps whatever it held on entry.
                If qrtx <= qrra Then qrtq = qprip * (qpril - qrra) / qpril * qrtx + qrtq Else qrtq = qprip * qrra / qpril * (qpril - qrtx) + qrtq

                'ставим момент
                kesza = 0
                ' This condition and the one for Form4.MS4 below cannot both hold, so each load
                ' row goes to one table at most.
                If kraspr = 0 And qmtrans_tm = 0 And (Ch3.Checked And Ch4.Checked Or irisq = 2) Then
                    qrtx2 = qpril / 2
                    MS3.Col = 0
                    MS3.Row = i_
                    ' Str puts a leading space before a positive number, giving labels like "P 1".
                    MS3.Text = "P" & Str(i_)
                    MS3.Col = 1
                    ' Example: L = 6, a = 1.5, P = 10 gives 10*1.5*3/6 = 7.5 at midspan.
                    If qrtx2 <= qrra Then qnagr = qprip * (qpril - qrra) / qpril * qrtx2 Else qnagr = qprip * qrra / qpril * (qpril - qrtx2)
                    MS3.Text = VB6.Format(qnagr + qisp, "0.0#####")
                    j_ = InStr(1, MS3.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then MS3.Text = VB.Left(MS3.Text, j_ - 1) & "." & VB.Right(MS3.Text, Len(MS3.Text) - j_)
                    MS3.Col = 2
                    ' qpri1 is the load's distance to the nearer support; for a = 1.5 on L = 6 the
                    ' coefficient is 0.125 - 2.25/6/36 = 0.1145833.
                    If qrra > qrtx2 Then qpri1 = (qpril - qrra) Else qpri1 = (qrra)
                    MS3.Text = VB6.Format(0.125 - (qpri1 ^ 2) / 6 / qpril / qpril, "0.0################")
                    j_ = InStr(1, MS3.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then MS3.Text = VB.Left(MS3.Text, j_ - 1) & "." & VB.Right(MS3.Text, Len(MS3.Text) - j_)
                    qmaxleft = 0
                    qmaxright = 0
                End If
                If konsol = 0 And qmtrans_tm = 0 And Ch3.Checked And Not Ch4.Checked And irisq <> 2 Then
                    qrtx2 = qpril / 2
                    Form4.MS4.Col = 0
                    Form4.MS4.Row = i_
                    Form4.MS4.Text = "P" & Str(i_)
                    Form4.MS4.Col = 1
                    If qrtx2 <= qrra Then qnagr = qprip * (qpril - qrra) / qpril * qrtx2 Else qnagr = qprip * qrra / qpril * (qpril - qrtx2)
                    Form4.MS4.Text = VB6.Format(qnagr + qisp, "0.0#####")
                    j_ = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then Form4.MS4.Text = VB.Left(Form4.MS4.Text, j_ - 1) & "." & VB.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - j_)
                    Form4.MS4.Col = 2
                    If qrra > qrtx2 Then qpri1 = (qpril - qrra) Else qpri1 = (qrra)
                    Form4.MS4.Text = VB6.Format(0.125 - (qpri1 ^ 2) / 6 / qpril / qpril, "0.0################")
                    j_ = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then Form4.MS4.Text = VB.Left(Form4.MS4.Text, j_ - 1) & "." & VB.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - j_)
                    qmaxleft = 0
                    qmaxright = 0
                End If
            Next
        End If
        If _Toolbar3_Button1.Checked And _Toolbar3_Button4.Checked Then
            ' Distributed loads: column 1 holds the intensity q, column 2 the start a, column 3
            ' the length b, and column 4 the type flag.
            For i_ = 1 To MS6.Rows - 2
                MS6.Row = i_
                MS6.Col = 4
                If MS6.Text = "0" And irisq = 1 And Not Ch3.Checked Then Continue For
                If MS6.Text = "1" And irisq = 1 And Not Ch4.Checked Then Continue For
                MS6.Col = 2
                qrra = Val(MS6.Text)
                MS6.Col = 3
                qrra1 = Val(MS6.Text)
                MS6.Col = 1
                qprip = Val(MS6.Text)
                qrtx = (isq - 30) * qsc
                If qrtx1 <> 0 Then qrtx = qrtx1
                ' The left reaction is qb(L-c)/L with c = a + b/2, and the three conditions cover
                ' each position of x exactly once. Inside the load the moment is reduced by
                ' q(x-a)^2/2.
                If qrtx <= qrra Then qrtq = qrtx * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril) + qrtq
                If qrtx > qrra And qrtx < qrra + qrra1 Then qrtq = qrtx * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril) - qprip / 2 * ((qrtx - (qrra + qrra1 / 2) + qrra1 / 2) ^ 2) + qrtq
                If qrtx >= qrra + qrra1 Then qrtq = (qpril - qrtx) * (qprip * qrra1 * (qrra + qrra1 / 2) / qpril) + qrtq

                'ставим момент
                kesza = 0
                'ставим момент
                If kraspr = 0 And qmtrans_tm = 0 And (Ch3.Checked And Ch4.Checked Or irisq = 2) Then
                    qrtx2 = qpril / 2
                    MS3.Col = 0
                    ' Distributed-load rows go below the MS1 point-load rows and the rows counted
                    ' by MS5.
                    MS3.Row = i_ + MS1.Rows - 2 + MS5.Rows - 2
                    MS3.Text = "P[q]" & Str(i_)
                    MS3.Col = 1
                    If qrtx2 <= qrra Then qnagr = qrtx2 * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril)
                    ' Example: L = 6, a = 1, b = 2, q = 5 gives a reaction of 6.667 and a midspan
                    ' moment of 10, whether taken from this line or the next.
                    If qrtx2 > qrra And qrtx2 < qrra + qrra1 Then qnagr = qrtx2 * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril) - qprip / 2 * ((qrtx2 - (qrra + qrra1 / 2) + qrra1 / 2) ^ 2)
                    If qrtx2 >= qrra + qrra1 Then qnagr = (qpril - qrtx2) * (qprip * qrra1 * (qrra + qrra1 / 2) / qpril)
                    MS3.Text = VB6.Format(qnagr + qisp, "0.0#####")
                    j_ = InStr(1, MS3.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then MS3.Text = VB.Left(MS3.Text, j_ - 1) & "." & VB.Right(MS3.Text, Len(MS3.Text) - j_)
                    MS3.Col = 2
                    ' The nearer-support distance is taken from the load centre; for c = 2 on L =
                    ' 6 the coefficient is 0.125 - 4/6/36 = 0.1064815.
                    If qrra + qrra1 / 2 > qrtx2 Then qpri1 = (qpril - (qrra + qrra1 / 2)) Else qpri1 = (qrra + qrra1 / 2)
                    MS3.Text = VB6.Format(0.125 - (qpri1 ^ 2) / 6 / qpril / qpril, "0.0################")
                    j_ = InStr(1, MS3.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then MS3.Text = VB.Left(MS3.Text, j_ - 1) & "." & VB.Right(MS3.Text, Len(MS3.Text) - j_)
                    qmaxleft = 0
                    qmaxright = 0
                End If
                If konsol = 0 And qmtrans_tm = 0 And Ch3.Checked And Not Ch4.Checked And irisq <> 2 Then
                    qrtx2 = qpril / 2
                    Form4.MS4.Col = 0
                    Form4.MS4.Row = i_ + MS1.Rows - 2 + MS5.Rows - 2
                    Form4.MS4.Text = "P[q]" & Str(i_)
                    Form4.MS4.Col = 1
                    If qrtx2 <= qrra Then qnagr = qrtx2 * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril)
                    If qrtx2 > qrra And qrtx2 < qrra + qrra1 Then qnagr = qrtx2 * (qprip * qrra1 * (qpril - (qrra + qrra1 / 2)) / qpril) - qprip / 2 * ((qrtx2 - (qrra + qrra1 / 2) + qrra1 / 2) ^ 2)
                    If qrtx2 >= qrra + qrra1 Then qnagr = (qpril - qrtx2) * (qprip * qrra1 * (qrra + qrra1 / 2) / qpril)
                    Form4.MS4.Text = VB6.Format(qnagr + qisp, "0.0#####")
                    j_ = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then Form4.MS4.Text = VB.Left(Form4.MS4.Text, j_ - 1) & "." & VB.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - j_)
                    Form4.MS4.Col = 2
                    If qrra + qrra1 / 2 > qrtx2 Then qpri1 = (qpril - (qrra + qrra1 / 2)) Else qpri1 = (qrra + qrra1 / 2)
                    Form4.MS4.Text = VB6.Format(0.125 - (qpri1 ^ 2) / 6 / qpril / qpril, "0.0################")
                    j_ = InStr(1, Form4.MS4.Text, ",", CompareMethod.Text)
                    If j_ > 0 Then Form4.MS4.Text = VB.Left(Form4.MS4.Text, j_ - 1) & "." & VB.Right(Form4.MS4.Text, Len(Form4.MS4.Text) - j_)
                    qmaxleft = 0
                    qmaxright = 0
                End If
            Next
        End If
    End Sub

	''' <summary>
	''' Swaps the two beams when the button is pressed. Text1(22) is measured again from the other
	''' end as Text1(0) minus Text1(22) minus Text1(23); for 6, 1.5 and 2 this gives 2.5. The "A/B"
	''' pair in Text1(15) becomes "B/A".
	''' </summary>
	Private Sub obmen_dvut()
		Dim j_ As Short
		Dim s_0_1, s_1_1 As String
		If _Toolbar4_Button2.Checked Then 'изменяем местами двутавры
			s_0_1 = Text1.Item(22).Text
			Text1.Item(22).Text = VB6.Format(Val(Text1.Item(0).Text) - Val(s_0_1) - Val(Text1.Item(23).Text), "0.0##")
			s_0_1 = ""
			' Collects the text before the first "/"; with no "/" it is the whole text, and the
			' result becomes "/" plus that text.
			For j_ = 1 To Len(Text1.Item(15).Text)
				If Mid(Text1.Item(15).Text, j_, 1) = "/" Then Exit For
				s_0_1 = s_0_1 & Mid(Text1.Item(15).Text, j_, 1)
			Next 
			j_ = InStr(1, Text1.Item(15).Text, "/", CompareMethod.Binary)
			If j_ >= 1 Then s_1_1 = VB.Right(Text1.Item(15).Text, Len(Text1.Item(15).Text) - j_)
			Text1.Item(15).Text = s_1_1 & "/" & s_0_1
		End If
		' Button3 takes precedence: if it is pressed, item 4 is checked; only otherwise can
		' Button4 check item 3.
		If _Toolbar4_Button3.Checked Then
			CType(Toolbar4.Items(4), System.Windows.Forms.ToolStripButton).Checked = True
		Else
			If _Toolbar4_Button4.Checked Then
				CType(Toolbar4.Items(3), System.Windows.Forms.ToolStripButton).Checked = True
			End If
		End If
	End Sub

	Private Sub _Text26_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

	Private Sub _Text26_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

	Private Sub _Option7_8_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option7_8.CheckedChanged

	End Sub

	Private Sub balka_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim otv As Short
		' The prompt and the closing of file 11 both happen only when the program was started
		' without command-line arguments.
		If VB.Command() = "" Then
			' Or-ing OkCancel (1) and AbortRetryIgnore (2) gives style 3, Yes/No/Cancel. Cancel
			' returns 2 and stops the close, Yes returns 6 and saves first, and No returns 7 and
			' closes without saving.
			otv = CShort(MsgBox("Cохранить данные ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Выход из программы"))
			If otv = 2 Then eventArgs.Cancel = True : Exit Sub
			If otv = 6 Then Call mnuSAVEAS_Click(mnuSAVEAS, New System.EventArgs())
		End If

		sys9 = sys8 'есть ли транспорт по ЛЖ
		Form2.Close()
		Form3.Close()
		F4.Close()
		Fm4.Close()
		keyhttp.Close()
		bdan.Close()
		Form4.Close()
		' Each of these forms gets the text "end" in a box before it is closed.
		f_otv.Text5.Text = "end"
		f_otv.Close()
		prodav.Text4.Text = "end"
		prodav.Close()
		formt.Text4.Text = "end"
		formt.Close()
		formq.Text14.Text = "end"
		formq.Close()
		poppod.Close()
		kifa.Close()
		Form5.Close()
		keyhttp.Close()
		Ui.MainForm.Text7.Text = "end"
		Ui.MainForm.Close()
		If VB.Command() = "" Then FileClose(11)
		' End stops the whole process at once after the forms have been closed.
		If kpod <> 0 Then kpod = -3
		End
	End Sub

	Private Sub SB1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles SB1.ItemClicked

	End Sub

	Private Sub _SB1_Panel1_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel1.MouseLeave

        ' Restores the panel's background to the form's own colour once the pointer leaves it.
        _SB1_Panel1.BackColor = BackColor


	End Sub

End Class
End Namespace
