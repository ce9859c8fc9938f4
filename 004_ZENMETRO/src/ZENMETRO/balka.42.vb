' These routines are part of the balka form. They compute the reduced-section moment of inertia
' Ired, report the long-term moment and vertical forces, and test a step value against
' size-dependent minimums. When kot = 1, each report line is appended to Form3.R1.Text, and short
' results are appended to Text5.Text. The routines take no parameters and return nothing; they
' read and write class fields that are set elsewhere. kot_5 depends on qalf, qasprn1 and qasprv1,
' and its second branch also needs qyt. The proc routines read and may reset ishag_1, ikolst_1 and
' s1_proc1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    Private Sub kot_5()
        ' The first branch runs only for a nonzero qdsvn together with kwall1 = 1 or a command
        ' line of exactly "svaya" with kcom below 3; it treats the reinforcement as symmetric.
        ' Every other case, including qdsvn = 0, takes the section-shape branch below.
        If (kwall1 = 1 Or (Command() = "svaya" And kcom < 3)) And qdsvn <> 0 Then

            ' This branch does not set qh, so qh must already hold the section height in
            ' centimetres. For example, qh = 50 gives Yt1 = 25.
            qyt1 = qh / 2

            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & "При симметричном армировании Yt1 = h/2 = " & VB6.Format(qyt1, "0.0##") & "см" & VB.ChrW(13) & VB.ChrW(10)
            End If

            Text5.Text = Text5.Text & "Yt1 = " & VB6.Format(qyt1, "0.0##") & "см" & Chr(13) + Chr(10)

            If kkonzs = 0 Or kfw <> 9960 Then
                ' Text1(0) and Text1(1) are multiplied by 100 to get centimetres, and (h m)^3*10^6
                ' equals (100h)^3, so the first term is b*h^3/12 in cm4. With b = 0.3 and h = 0.5
                ' it is 30*50^3/12 = 312500. Each reinforcement term adds alf*A*distance^2 from
                ' Yt1 to the bar level, where the distance is height minus the cover read from the
                ' text box.
                qired = Val(Text1(1).Text) * 100 * Val(Text1(0).Text) ^ 3 * 10 ^ 6 / 12 + qalf * qasprn1 * (qyt1 - Val(Text1(20).Text)) ^ 2 + qalf * qasprv1 * (Val(Text1(0).Text) * 100 - qyt1 - Val(Text1(25).Text)) ^ 2
            End If

            ' When kfw is 9960 and kkonzs is 1, only this block runs, with the covers Text1(25)
            ' and Text1(20) swapped. With kkonzs = 1 and any other kfw, the first formula is used.
            If kfw = 9960 And kkonzs = 1 Then
                qired = Val(Text1(1).Text) * 100 * Val(Text1(0).Text) ^ 3 * 10 ^ 6 / 12 + qalf * qasprn1 * (qyt1 - Val(Text1(25).Text)) ^ 2 + qalf * qasprv1 * (Val(Text1(0).Text) * 100 - qyt1 - Val(Text1(20).Text)) ^ 2
            End If
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):" & VB.ChrW(13) & VB.ChrW(10)
            End If
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & "Ired = b*h*h*h/12+A*As*(Yt1-а)^2+A*As'*(h-Yt1-a')^2 =" & VB6.Format(qired, "0.0##") & "см4" & VB.ChrW(13) & VB.ChrW(10)
            End If
        Else
            ' sa_n and sa_v hold the cover texts for the qasprn1 and qasprv1 bars. The rule for
            ' swapping them matches the rule the first branch uses for its covers.
            Dim sa_n As String
            Dim sa_v As String

            ' qh is refreshed here in centimetres because the shape formulas below use it as the
            ' full height.
            qh = Val(Text1(0).Text) * 100
            If kkonzs = 0 Or kfw <> 9960 Then
                sa_n = Text1(20).Text
                sa_v = Text1(25).Text
            End If

            If kfw = 9960 And kkonzs = 1 Then
                sa_n = Text1(25).Text
                sa_v = Text1(20).Text
            End If

            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text & "Yt = Sred/Ared = " & VB6.Format(qyt, "0.0##") & "см" & VB.ChrW(13) & VB.ChrW(10)
            End If
            If kot = 1 Then
                Form3.R1.Text = Form3.R1.Text + "Момент инерции приведенного сечения относительно его центра тяжести (формула 8.125):" & VB.ChrW(13) & VB.ChrW(10)
            End If
            Dim qi_qasprf As Double

            ' The reinforcement contribution is computed once and added to whichever shape formula
            ' runs. Unlike the first branch, it is measured from qyt, which must already be
            ' computed.
            qi_qasprf = qalf * qasprn1 * (qyt - Val(sa_n)) ^ 2 _
                        + qalf * qasprv1 * (Val(Text1(0).Text) * 100 - qyt - Val(sa_v)) ^ 2

            ' The four toolbar checks are separate Ifs, not an ElseIf chain. If more than one
            ' button is checked, the last one that is checked sets qired, and each checked button
            ' appends its own report line. If none is checked, qired keeps its previous value.
            If _Toolbar4_Button1.Checked Then
                qired = Val(Text1(1).Text) * 100 * Val(Text1(0).Text) ^ 3 * 10 ^ 6 / 12 + qi_qasprf
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text & "Ired = b*h*h*h/12+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 =" & VB6.Format(qired, "0.0##") & "см4" & VB.ChrW(13) & VB.ChrW(10)
                End If
            End If
            If _Toolbar4_Button2.Checked Then
                qired = jb * jh1 ^ 3 / 12 + qb * jh0 ^ 3 / 12 + jb_ * jhf ^ 3 / 12 _
                         + jb * jh1 * (qyt - jh1 / 2) ^ 2 + qb * jh0 * (Math.Abs(qyt - jh1 - jh0 / 2)) ^ 2 + jb_ * jhf * (qh - qyt - jhf / 2) ^ 2 _
                        + qi_qasprf
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Ired = b1*h1^3/12+b*h0^3/12+bf*hf^3/12+b1*h1*(Yt-h1/2)^2+b*h0*|Yt-h1-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " & VB6.Format(qired, "0.0##") & "см4" & VB.ChrW(13) & VB.ChrW(10)
                End If
            End If
            If _Toolbar4_Button3.Checked Then
                ' There are two rectangles here: b x h0 from the bottom with its centroid at h0/2,
                ' and bf x hf at the top with its centroid at h - hf/2.
                qired = qb * jh0 ^ 3 / 12 + jb_ * jhf ^ 3 / 12 + qb * jh0 * (Math.Abs(qyt - jh0 / 2)) ^ 2 + jb_ * jhf * (qh - qyt - jhf / 2) ^ 2 _
                         + qi_qasprf
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Ired = b*h0^3/12+bf*hf^3/12+b*h0*|Yt-h0/2|^2+bf*hf*(h-Yt-hf/2)^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " & VB6.Format(qired, "0.0##") & "см4" & VB.ChrW(13) & VB.ChrW(10)
                End If
            End If
            If _Toolbar4_Button4.Checked Then
                ' The bottom block of width jb takes the height left over after jh0, and the web
                ' of width qb sits on top of it. For example, with qh = 60 and jh0 = 40, the block
                ' centroid is at 10 and the web centroid is at 20 + 20 = 40, so the offsets are
                ' qyt - 10 and qyt - 40.
                qired = jb * (qh - jh0) ^ 3 / 12 + qb * jh0 ^ 3 / 12 _
                        + jb * (qh - jh0) * (qyt - (qh - jh0) / 2) ^ 2 + qb * jh0 * (Math.Abs(qyt - (qh - jh0) - jh0 / 2)) ^ 2 _
                        + qi_qasprf
                If kot = 1 Then
                    Form3.R1.Text = Form3.R1.Text + "Ired = b1*(h-h0)^3/12+b*h0^3/12+b1*(h-h0)*(Yt-(h-h0)/2)^2+b*h0*|Yt-(h-h0)-h0/2|^2+A*As*(Yt-а)^2+A*As'*(h-Yt-a')^2 = " & VB6.Format(qired, "0.0##") & "см4" & VB.ChrW(13) & VB.ChrW(10)
                End If
            End If
        End If
    End Sub

    Private Sub kot_6()
        ' Negative qrmmaxcrc3 is clamped to zero, so it can only reduce qm. For example, qm =
        ' 500000 and qrmmaxcrc3 = 100000 with a factor of 1.2 give Ml = 333333.333.
        If qrmmaxcrc3 < 0 Then qrmmaxcrc3 = 0
        If kot = 1 Then
            Form3.R1.Text = Form3.R1.Text & "Значение момента от действия нормативных продолжительных и постоянных нагрузок Ml = " & VB6.Format((qm - qrmmaxcrc3) / Val(kprklkf1.Text), "0.0##") & "кг*см" & VB.ChrW(13) & VB.ChrW(10)
        End If
        ' This check only adds a message. The routine does not stop, and the same non-positive Ml
        ' value is still written to Text5 below.
        If kot = 1 And qm - qrmmaxcrc3 <= 0 Then
            Form3.R1.Text = Form3.R1.Text & " Ml <= 0 - расчет не производим" & VB.ChrW(13) & VB.ChrW(10)
        End If

        ' The Text5 summary is written whatever the value of kot, while the detailed Form3 lines
        ' depend on kot = 1.
        Text5.Text = Text5.Text & "Ml = " & VB6.Format((qm - qrmmaxcrc3) / Val(kprklkf1.Text), "0.0##") & "кг*см" & Chr(13) + Chr(10)

        ' The forces are reported only under the same wall or "svaya" condition as the symmetric
        ' branch of kot_5. Nl scales qdsvn by qkdsvn, and both Nl and Nn are divided by the same
        ' factor from kprklkf1 as Ml.
        If kot = 1 And (kwall1 = 1 Or (Command() = "svaya" And kcom < 3)) Then
            Form3.R1.Text = Form3.R1.Text & "Значение вертикальной силы от действия нормативных продолжительных и постоянных нагрузок Nl = " & VB6.Format(qdsvn * qkdsvn / Val(kprklkf1.Text), "0.0##") & "кг" & VB.ChrW(13) & VB.ChrW(10)

            Form3.R1.Text = Form3.R1.Text & "Значение вертикальной силы от действия всех нормативных нагрузок Nn = " & VB6.Format(qdsvn / Val(kprklkf1.Text), "0.0##") & "кг" & VB.ChrW(13) & VB.ChrW(10) & VB.ChrW(13) & VB.ChrW(10)
        End If

    End Sub

    ''' <summary>
    ''' proc1 looks up a minimum for ishag_1 from k1_1 (1 to 16). If ishag_1 is below that minimum,
    ''' it zeroes ishag_1 and ikolst_1 and records "&lt; 2d" in s1_proc1. A k1_1 outside 1..16
    ''' changes nothing. For example, k1_1 = 6 with ishag_1 = 23 is reset because 23 &lt; 24.
    ''' </summary>
    Private Sub proc1()

        '1 пролет

        If k1_1 = 1 And ishag_1 < 12 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 2 And ishag_1 < 14 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 3 And ishag_1 < 16 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 4 And ishag_1 < 18 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 5 And ishag_1 < 20 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 6 And ishag_1 < 24 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 7 And ishag_1 < 28 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 8 And ishag_1 < 32 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 9 And ishag_1 < 36 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 10 And ishag_1 < 40 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 11 And ishag_1 < 44 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 12 And ishag_1 < 50 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 13 And ishag_1 < 56 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 14 And ishag_1 < 64 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 15 And ishag_1 < 72 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"
        If k1_1 = 16 And ishag_1 < 80 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 2d"

    End Sub

    ''' <summary>
    ''' proc2 uses the same reset rule as proc1 with minimums exactly half as large, and records
    ''' "&lt; d". For example, k1_1 = 6 resets ishag_1 below 12, so 11 is reset and 12 is kept.
    ''' </summary>
    Private Sub proc2()

        '2 пролет

        If k1_1 = 1 And ishag_1 < 6 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 2 And ishag_1 < 7 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 3 And ishag_1 < 8 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 4 And ishag_1 < 9 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 5 And ishag_1 < 10 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 6 And ishag_1 < 12 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 7 And ishag_1 < 14 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 8 And ishag_1 < 16 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 9 And ishag_1 < 18 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 10 And ishag_1 < 20 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 11 And ishag_1 < 22 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 12 And ishag_1 < 25 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 13 And ishag_1 < 28 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 14 And ishag_1 < 32 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 15 And ishag_1 < 36 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"
        If k1_1 = 16 And ishag_1 < 40 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< d"

    End Sub

    ''' <summary>
    ''' proc3 uses the proc2 minimums shifted up by imd, so imd must be set before the call. For
    ''' example, with imd = 25 and k1_1 = 6, any ishag_1 below 37 is reset, with the label "&lt;
    ''' 25+d".
    ''' </summary>
    Private Sub proc3()

        '3 пролет
        If k1_1 = 1 And ishag_1 < imd + 6 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 2 And ishag_1 < imd + 7 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 3 And ishag_1 < imd + 8 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 4 And ishag_1 < imd + 9 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 5 And ishag_1 < imd + 10 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 6 And ishag_1 < imd + 12 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 7 And ishag_1 < imd + 14 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 8 And ishag_1 < imd + 16 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 9 And ishag_1 < imd + 18 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 10 And ishag_1 < imd + 20 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 11 And ishag_1 < imd + 22 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 12 And ishag_1 < imd + 25 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 13 And ishag_1 < imd + 28 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 14 And ishag_1 < imd + 32 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 15 And ishag_1 < imd + 36 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"
        If k1_1 = 16 And ishag_1 < imd + 40 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 25+d"

    End Sub

    ''' <summary>
    ''' proc4 uses exactly the same imd-shifted minimums as proc3. The only difference is the label
    ''' it stores in s1_proc1, "&lt; 30+d".
    ''' </summary>
    Private Sub proc4()
        '4 пролет

        If k1_1 = 1 And ishag_1 < imd + 6 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 2 And ishag_1 < imd + 7 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 3 And ishag_1 < imd + 8 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 4 And ishag_1 < imd + 9 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 5 And ishag_1 < imd + 10 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 6 And ishag_1 < imd + 12 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 7 And ishag_1 < imd + 14 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 8 And ishag_1 < imd + 16 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 9 And ishag_1 < imd + 18 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 10 And ishag_1 < imd + 20 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 11 And ishag_1 < imd + 22 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 12 And ishag_1 < imd + 25 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 13 And ishag_1 < imd + 28 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 14 And ishag_1 < imd + 32 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 15 And ishag_1 < imd + 36 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"
        If k1_1 = 16 And ishag_1 < imd + 40 Then ishag_1 = 0 : ikolst_1 = 0 : s1_proc1 = "< 30+d"

    End Sub


End Class
End Namespace
