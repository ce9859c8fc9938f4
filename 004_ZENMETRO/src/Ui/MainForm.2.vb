' Checks a concrete cross-section, with or without bars, against a normal force N and moments Mx
' and My, and reports how much of its strength is used. CalculateNormalSection does all of it in
' one routine steered by GoTo labels. It reads the shape from the pressed toolbar button, sizes
' from the text boxes and bars from FlexGridOne, and meshes the section into small elements. It
' then bisects a plane strain state until the summed concrete and bar forces equal N, and turns
' the neutral-axis angle until the resisting moments point the same way as Mx and My. Results go
' to labels, colour indicators and off-screen pictures, and optionally to an RTF report in Form3
' that is assembled through the clipboard. The grid key handler and NewBarRow build bar rows, the
' toolbar handlers keep one shape pressed and enable its dimension boxes, and Text10 lets balka
' start a run and read back nkfn and nkfm.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Ui
Partial Class MainForm
    Inherits System.Windows.Forms.Form
    '--------
    'Расчет по obrovik
    Private Sub CalculateNormalSection()
        ' Of the many short locals, these carry the calculation: i11 and i3 are the meshed width
        ' and height in millimetres, sm is N in tonnes, and dk1 and dk2 are Mx and My in
        ' tonne-metres. kk1 is the neutral-axis angle in radians and xr the section's depth across
        ' that axis. dpl is the element size, smn, smx and smy are the summed force and moments,
        ' and mss is the bar table.
        Dim aa1, sss1, ss1, ys1, s16, aa2 As String
        Dim u1, u2, u3 As String
        Dim g5, s15, zm, zm1, zm2, sgn_1, s3, dd4, smn, x1, s, hh, bb, dk1, dk2, esult As Double
        Dim ym, xm, kxr, formb As Long
        Dim sgn_2, sgn_3, ks As Short
        Dim x2, y2 As Integer
        Dim masdd3(,) As Integer
        Dim xsg, ysg, xt, xyt, xgmc, xgmt, yt, xhh, ybb As Single
        Dim f As New System.Drawing.Font("Arial", 7)
        ' All three pictures are drawn into off-screen bitmaps. These reach PictureOne, PictureTwo
        ' and PictureThree only at the end and only when CheckBox1 is checked, so a run with
        ' CheckBox1 off leaves the picture boxes as they were.
        Dim bmp1 As New System.Drawing.Bitmap(PictureOne.ClientRectangle.Width, PictureOne.ClientRectangle.Height)
        Dim G1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp1)
        Dim bmp2 As New System.Drawing.Bitmap(PictureTwo.ClientRectangle.Width, PictureTwo.ClientRectangle.Height)
        Dim G2 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp2)
        Dim bmp3 As New System.Drawing.Bitmap(PictureThree.ClientRectangle.Width, PictureThree.ClientRectangle.Height)
        Dim G3 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp3)
        Dim sx1 As Integer
        Dim nEnd As Long
        Dim ipos As Integer
        Dim istart As Integer
        Dim kk2 As Long
        Dim zz, aa, ab As Integer
        Dim zs As Double
        Dim bb2, bb1 As Integer
        Dim k15 As Long
        Dim xn As Double
        Dim kz As Long
        Dim eb1, es1, zmax As Double
        Dim zzz As Long
        Dim dyy, dzz, dxx, dpl5, dpl4, esv1, esv As Double
        Dim ynd As Long
        Dim u, uu, e4, s5 As Double
        Dim i5 As Long
        Dim sh, dp, xd As Double
        Dim xc, xk, ks2, i2 As Long
        Dim ss3, ss2 As Double
        Dim kk, i1 As Long
        Dim dpl3, dpl2, xr As Double
        Dim nc2, nc1, ang0 As Double
        Dim k11 As Long
        Dim ky, kx, xh, xb, e0, dxr, dyr, ebel, s14, s13, s6, rbt, s11, sm, s12, rb As Double
        Dim yy, xx, kss As Single
        Dim dpl As Long
        Dim i3, i11 As Integer
        Dim x_, y_, z_, w_, smy, smx, s17 As Double
        Dim dd As Long
        Dim i4, d1, d2, d3, ds3, ds2, ds1 As Integer
        Dim g8 As Long
        Dim g7, say, sax, sy2 As Double
        Dim g6, i40 As Long
        Dim smx1, smy1 As Double
        Dim kn As Long
        Dim dm1 As Short
        Dim vrid As Color
        ' k1 is b as typed. u1, u2 and u3 keep N, Mx and My as typed, before the lower limits
        ' below may rewrite those boxes, so the report shows the user's own values.
        Dim k1 As Integer = Val(ResultBoxTwo.Text)
        u1 = ResultBoxThree.Text
        u2 = Text1.Text
        u3 = Text2.Text
        Dim mss(,) As Double

        ' With Check2 checked the bar grid is ignored, the Es,ult checks are skipped and esult
        ' stays 0. Otherwise every bar row must share one Es,ult in column 7, compared with the
        ' first row's value. The loop stops at Rows - 2 because the grid's last row is the blank
        ' entry row.
        If Check2.CheckState = CheckState.Checked Then
        Else
            FlexGridOne.Col = 7
            For kn = 1 To FlexGridOne.Rows - 2
                FlexGridOne.Row = kn
                If kn = 1 Then
                    ys1 = FlexGridOne.Text
                End If
                s16 = FlexGridOne.Text
                If Val(ys1) <> Val(s16) Then
                    MsgBox("Расчет возможен при одинаковых значениях Es,ult.", MsgBoxStyle.Information, "Исходные данные")
                    Exit Sub
                End If
            Next kn
            ' After the loop kn is Rows - 1, so kn = 1 means the grid held no bar rows and the
            ' value checks are skipped.
            If kn = 1 Then GoTo 43531
            ' The common Es,ult must be positive and at most 0.033. It becomes esult, the tension
            ' strain limit applied to the farthest bar in the partly tensioned search.
            If Val(ys1) > 0.033 Then
                MsgBox("Заданное значение Es,ult превышает 0.033 !", MsgBoxStyle.Information, "Исходные данные")
                Exit Sub
            End If
            If Val(ys1) = 0 Then
                MsgBox("Задано нулевое значение Es,ult !", MsgBoxStyle.Information, "Исходные данные")
                Exit Sub
            End If
            esult = Val(ys1)
        End If

43531:
        ' The signs are taken before the magnitudes are raised, so a small value keeps its
        ' direction: N = -0.004 becomes -0.01 and Mx = 0.01 becomes 0.015. A zero has sign 0 and
        ' stays zero, which lets the pure axial and single-moment cases through later.
        ks = Math.Sign(Val(ResultBoxThree.Text))
        sgn_2 = Math.Sign(Val(Text1.Text))
        sgn_3 = Math.Sign(Val(Text2.Text))
        If Math.Abs(Val(ResultBoxThree.Text)) < 0.01 Then ResultBoxThree.Text = Format(0.01 * ks, "0.00")
        If Math.Abs(Val(Text1.Text)) < 0.015 Then Text1.Text = Format(0.015 * sgn_2, "0.00#")
        If Math.Abs(Val(Text2.Text)) < 0.015 Then Text2.Text = Format(0.015 * sgn_3, "0.00#")
4353:
        ' From here any runtime error ends the run at label 102 with a general message about the
        ' input.
        On Error GoTo 102
        ' formb is the section shape, 1 to 7, taken from the pressed toolbar button. The geometry
        ' checks, the area formula, the mesh rules and the outline drawing all branch on it.
        If _Toolbar1_Button1.Checked Then
            formb = 1
        End If
        If _Toolbar1_Button2.Checked Then
            formb = 2
        End If
        If _Toolbar1_Button3.Checked Then
            formb = 3
        End If
        If _Toolbar1_Button4.Checked Then
            formb = 4
        End If
        If _Toolbar1_Button5.Checked Then
            formb = 5
        End If
        If _Toolbar1_Button6.Checked Then
            formb = 6
        End If
        If _Toolbar1_Button7.Checked Then
            formb = 7
        End If
        less_()
        ' Label 4353 resets the accumulators and the angle-search state (g6, g7, g8) before
        ' rereading everything. The jump to 2309 used by the angle search bypasses this reset, so
        ' that search keeps its history between reruns.
        smy1 = 0
        smx1 = 0
        i40 = 0
        g6 = 0
        sy2 = 0
        sax = 0
        say = 0
        g7 = 0
        g8 = 0

        ' The dimension boxes map to the names used in the messages below: Text5(1) b1, Text5(2)
        ' b0, Text5(3) b2, ResultBoxSix h1, Text5(0) h0, Text5(5) d and Text5(4) D, all in
        ' millimetres. Val turns an empty or non-numeric box into 0.
        ds1 = Val(Text5(1).Text)
        ds2 = Val(Text5(2).Text)
        ds3 = Val(Text5(3).Text)
        d3 = Val(ResultBoxSix.Text)
        d2 = Val(Text5(0).Text)
        d1 = Val(Text5(5).Text)
        i4 = Val(Text5(4).Text)
5812:
        'массив
        If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
            ' mss is sized to the number of bar rows, or to 1 when there are none so that the
            ' ReDim stays valid. Row 0 and column 0 go unused.
            dm1 = FlexGridOne.Rows - 2
        Else
            dm1 = 1
        End If
        ReDim mss(6, dm1)
        ' For each bar row, mss holds X and Y of its centre in millimetres from the section centre
        ' (columns 1 and 2), its area in square metres (3) and a half-size used to locate it among
        ' the elements (4). Columns 5 and 6 hold the grid's columns 5 and 6 scaled by 10, the same
        ' scaling rb gets. sy2, sax and say sum the area, the area times column 5 and the area
        ' times column 6.
        If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
            For kn = 1 To 3
                FlexGridOne.Col = kn
                For dd = 1 To FlexGridOne.Rows - 2
                    FlexGridOne.Row = dd
                    FlexGridOne.Col = kn
                    If kn < 3 Then
                        mss(kn, dd) = Val(FlexGridOne.Text)
                    Else
                        ' Worked example: a 20 mm diameter gives 400 * pi / 4 / 10^6 = 0.000314
                        ' square metres, and mss(4) = sqrt(0.000314) * 1000 / 2 = 8.86 mm, half
                        ' the side of a square with the bar's area.
                        mss(kn, dd) = (Val(FlexGridOne.Text) ^ 2) * 3.14159265358979 / 4 / 10 ^ 6
                        mss(kn + 1, dd) = Math.Sqrt(mss(kn, dd)) * 1000 / 2
                        FlexGridOne.Col = 5
                        mss(5, dd) = Val(FlexGridOne.Text) * 10
                        FlexGridOne.Col = 6
                        mss(6, dd) = Val(FlexGridOne.Text) * 10
                        sy2 = sy2 + mss(kn, dd)
                        sax = sax + mss(kn, dd) * mss(5, dd)
                        say = say + mss(kn, dd) * mss(6, dd)
                    End If
                Next dd
            Next kn
        End If
        smx = 0
        smy = 0
        ' kxr records the quadrant of the moments from the signs taken above: 1 when Mx and My are
        ' both non-negative, 2 when both are negative, 3 for negative Mx with non-negative My, and
        ' 4 for non-negative Mx with negative My. It later decides which corner distances are
        ' measured from.
        If Val(CStr(dk1)) >= 0 And sgn_2 >= 0 And Val(CStr(dk2)) >= 0 And sgn_3 >= 0 Then
            kxr = 1
        End If
        If Val(CStr(dk1)) >= 0 And sgn_2 < 0 And Val(CStr(dk2)) >= 0 And sgn_3 < 0 Then
            kxr = 2
        End If
        If Val(CStr(dk1)) >= 0 And sgn_2 < 0 And Val(CStr(dk2)) >= 0 And sgn_3 >= 0 Then
            kxr = 3
        End If
        If Val(CStr(dk1)) >= 0 And sgn_2 >= 0 And Val(CStr(dk2)) >= 0 And sgn_3 < 0 Then
            kxr = 4
        End If
        dk1 = Val(Text1.Text)
        dk2 = Val(Text2.Text)
        w_ = 0
        z_ = 0
        y_ = 0
        x_ = 0
        ' i11 and i3 become the overall width and height that the mesh covers. They are b and h;
        ' for shape 3 the width becomes b1 + b0 + b2 when that is larger; shapes 4 and 5 use the
        ' flange width b1 + b0 + b2; the circle and ring use D by D.
        i11 = k1
        If formb = 3 And (ds1 + ds2 + ds3 > i11) Then i11 = ds1 + ds2 + ds3
        If formb = 4 Or formb = 5 Then i11 = ds1 + ds2 + ds3
        i3 = Val(ResultBoxOne.Text)
        If formb = 6 Or formb = 7 Then i11 = i4 : i3 = i4

        ' dpl is the element size in millimetres from ResultBoxFour; 0 asks for a size chosen from
        ' the geometry further down.
        dpl = Val(ResultBoxFour.Text)
        ' Strengths come from balka in kg/cm2 and are scaled by 10 to t/m2 (1 kg/cm2 = 10 t/m2),
        ' so a stress times an area in square metres gives tonnes. Example: Rb = 145 becomes rb =
        ' 1450.
        rb = Val(balka.Text1(5).Text) * 10
        s12 = Val(balka.Combo2.Text) * 10
        sm = Val(ResultBoxThree.Text)                 'силы
        ' s11 is the strain at which the elastic bar stress s3 * les * 10 reaches the
        ' strength. It is recomputed per bar further down from that bar's own strength.
        s11 = s12 / (les * 10)
        rbt = Val(balka.Text1(6).Text) * 10

        ' Strain constants for the concrete. s13 is the strain put on the most compressed point,
        ' s14 and ebel are the strains at which the compressive stress reaches its cap dyr = rb,
        ' and e0 is the strain the first pass puts on the opposite point.
        s6 = 0.0035
        s14 = 0.0015
        s13 = 0.0035
        ebel = 0.0015
        e0 = 0
        dxr = rb
        dyr = rb
        If Check2.CheckState = CheckState.Checked Or FlexGridOne.Rows < 3 Then
            s6 = 0.00015
            s13 = 0.0035
            e0 = 0
            s14 = 0.0015
            dxr = rbt
            ebel = 0.0015
            dyr = rb
        End If

        ' xb and xh are the second moments of the b by h rectangle about the horizontal and
        ' vertical axes. They are used only for the first guess of the neutral-axis angle below.
        xb = i11 * i3 ^ 3 / 12
        xh = i11 ^ 3 * i3 / 12

        ' The drawing scale fits the section into PictureOne with 15 pixels spare on each side and
        ' the same scale on both axes. Example: a 330 by 230 picture with b = 300 and h = 500
        ' gives kx = 1 and ky = 0.4, so kss = 0.4. The section is then drawn 120 by 200 pixels
        ' with its top-left corner at xx = 105, yy = 15.
        If formb = 1 Or formb = 2 Or formb = 3 Then bb = i11 : hh = i3
        If formb = 5 Or formb = 4 Then bb = ds1 + ds2 + ds3 : hh = i3
        If formb = 6 Or formb = 7 Then bb = i4 : hh = i4
        kx = (PictureOne.ClientRectangle.Width - 30) / bb
        ky = (PictureOne.ClientRectangle.Height - 30) / hh

        kss = kx
        If kss > ky Then kss = ky

        xx = PictureOne.ClientRectangle.Width / 2 - bb / 2 * kss
        yy = PictureOne.ClientRectangle.Height / 2 - hh / 2 * kss

        k11 = 1
        ang0 = 0

        ' kk1 is first estimated as atan(Ix * My / (Iy * Mx)), without sign. Example: b = 300, h =
        ' 500, Mx = 10 and My = 5 give Ix = 3.125e9, Iy = 1.125e9 and atan(1.389), about 54.2
        ' degrees. With Mx zero the angle is 90 degrees, and k11 = 0 marks it as not derived from
        ' Mx.
        If Math.Abs(dk1) > 0 Then
            kk1 = Math.Abs(Math.Atan(xb * dk2 / xh / dk1))
        Else
            kk1 = 3.14159265358979 / 2
            k11 = 0
        End If
        ' A positive Text4 fixes the angle in degrees instead. The angle search near the end then
        ' does not run, because it requires Text4 to be 0.
        If Val(Text4.Text) > 0 Then
            k11 = 1
            kk1 = Val(Text4.Text) * 3.14159265358979 / 180
        End If

        ' s is the gross section area in square millimetres for each shape, with 3.1415 used for
        ' the circle and ring. nc1 is the axial compression capacity in tonnes: the concrete area
        ' outside the bars times rb, plus each bar's area times its column-6 strength. Example: a
        ' 300 by 500 rectangle without bars and rb = 1450 gives 0.15 * 1450 = 217.5 t.
        If formb = 1 Then s = i11 * i3
        If formb = 2 Then s = i11 * i3 - ds2 * d2
        If formb = 3 Then s = i11 * d3 + (ds1 + ds2 + ds3) * (i3 - d3 - d2) + ds2 * d2
        If formb = 4 Or formb = 5 Then s = (ds1 + ds2 + ds3) * (i3 - d2) + ds2 * d2
        If formb = 6 Then s = 3.1415 * i4 ^ 2 / 4
        If formb = 7 Then s = 3.1415 * i4 ^ 2 / 4 - 3.1415 * d1 ^ 2 / 4
        nc1 = (s - sy2 * 10 ^ 6) * rb / 10 ^ 6 + say
        ' With any moment present, an N beyond these capacities stops the run with nkfn = -1. The
        ' message appears only when i_obrovik is 0. Positive N is compression and negative N is
        ' tension.
        If nc1 < sm And sm >= 0 And (Not dk1 = 0 Or Not dk2 = 0) Then
            If i_obrovik = 0 Then MsgBox("Задано заведомо большое значение N !", MsgBoxStyle.Exclamation, "Сообщение")
            nkfn = -1
            Exit Sub
        End If
        ' nc2 is the tensile counterpart: the concrete times rbt plus the bars times their
        ' column-5 strength.
        nc2 = (s - sy2 * 10 ^ 6) * rbt / 10 ^ 6 + sax
        If nc2 < Math.Abs(sm) And sm < 0 And (Not dk1 = 0 Or Not dk2 = 0) Then
            If i_obrovik = 0 Then MsgBox("Задано заведомо большое значение N !", MsgBoxStyle.Exclamation, "Сообщение")
            nkfn = -1
            Exit Sub
        End If

        If syscheck = "" And Command() = "" Then GoTo 5812

        ' Only the boxes enabled for the pressed shape are required, matching what the toolbar
        ' handler enables. A zero or negative value in an enabled box stops the run.
        If ResultBoxOne.Enabled And Val(ResultBoxOne.Text) <= 0 Then MsgBox("Не задан параметр h !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If ResultBoxTwo.Enabled And k1 <= 0 Then MsgBox("Не задан параметр b !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If ResultBoxSix.Enabled And Val(ResultBoxSix.Text) <= 0 Then MsgBox("Не задан параметр h1 !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(0).Enabled And Val(Text5(0).Text) <= 0 Then MsgBox("Не задан параметр h0 !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(1).Enabled And Val(Text5(1).Text) <= 0 Then MsgBox("Не задан параметр b1 !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(2).Enabled And Val(Text5(2).Text) <= 0 Then MsgBox("Не задан параметр b0 !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(3).Enabled And Val(Text5(3).Text) <= 0 Then MsgBox("Не задан параметр b2 !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(5).Enabled And Val(Text5(5).Text) <= 0 Then MsgBox("Не задан параметр d !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If Text5(4).Enabled And Val(Text5(4).Text) <= 0 Then MsgBox("Не задан параметр D !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        ' Shape 3 also needs b to be at least b0. Half of b must also reach both edges of the web,
        ' which lie (b1 + b0 + b2) / 2 - b2 and (b1 + b0 + b2) / 2 - b1 from the centre line.
        If formb = 3 And k1 < ds2 Then MsgBox("Не выполняется условие b0<b !", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If formb = 3 And k1 / 2 < (ds1 + ds2 + ds3) / 2 - ds3 Then MsgBox("Слишко маленькое значение b!", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub
        If formb = 3 And k1 / 2 < (ds1 + ds2 + ds3) / 2 - ds1 Then MsgBox("Слишко маленькое значение b!", MsgBoxStyle.Critical, "Исходные данные") : Exit Sub

        ' Shape 2 needs room for its opening inside the outline, and shape 7 needs an inner
        ' diameter smaller than the outer one.
        If (formb = 2 And (i11 - ds1 - ds2 <= 0 Or i3 - d3 - d2 <= 0) Or formb = 7 And i4 - d1 <= 0) Then
            MsgBox("Некорректные данные по геометрии сечения !", MsgBoxStyle.Critical, "Исходные данные")
            Exit Sub
        End If

        ' Label17 shows the axial capacity alone: nc1 for compression, and nc2 as a negative value
        ' for tension.
        If sm >= 0 Then Label17.Text = "Nmax без М = " + Format(nc1, "0.0###") + "т"
        If sm < 0 Then Label17.Text = "Nmax без М = " + Format(-nc2, "0.0###") + "т"

        ' With both moments zero no strain plane is needed. The utilisation is |N| over the axial
        ' capacity of the same sign, shown green up to 0.9, yellow up to 1 and red above, and
        ' stored in nkfn. Example: N = 180 against nc1 = 217.5 gives 0.828. The bar strain column
        ' is cleared and only the outline is drawn.
        If dk1 = 0 And dk2 = 0 Then
            ProgressBarOne.Visible = False
            If sm < 0 Then nc1 = Math.Abs(nc2)
            x1 = Math.Abs(sm) / nc1
            Text6.Visible = False
            Text8.Text = "Коэффициент использования N: " + Format(x1, "0.0##")
            nkfn = x1
            If x1 <= 0.9 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If x1 > 0.9 And x1 <= 1 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            If x1 > 1 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Label14.Text = ""
            Label15.Text = ""
            G1.Clear(Color.White)
            FlexGridOne.Col = 4
            For kn = 1 To FlexGridOne.Rows - 2
                FlexGridOne.Row = kn
                FlexGridOne.CellBackColor = Color.White
                FlexGridOne.Text = ""
            Next kn
            GoTo 9453
        End If
        ' Each shape checks a user-given element size against a third of every part it has,
        ' sending an oversize value to the message at 234, and otherwise picks a default. Example
        ' for shape 1 with b = 300 and h = 500: dpl = 30 from b / 10, and h / 10 = 50 is not
        ' smaller, so 30 stays.
        If formb = 1 Then
            If dpl > i11 / 3 Or dpl > i3 / 3 Then GoTo 234
            If dpl = 0 Then
                dpl = i11 / 10
                If CLng(i3 / 10) < dpl Then dpl = i3 / 10
            End If
        End If
        ' For the shapes with parts the default is a fifth of the smallest part. Each candidate
        ' replaces dpl only when its rounded value is smaller.
        If formb = 2 Then
            If dpl > ds2 / 3 Or dpl > ds1 / 3 Or dpl > (i11 - ds1 - ds2) / 3 Or dpl > d3 / 3 Or dpl > (i3 - d3 - d2) / 3 Then GoTo 234
            If dpl = 0 Then
                dpl = ds1 / 5
                If CLng((i11 - ds1 - ds2) / 5) < dpl Then dpl = (i11 - ds1 - ds2) / 5
                If CLng(d3 / 5) < dpl Then dpl = d3 / 5
                If CLng(ds2 / 5) < dpl Then dpl = ds2 / 5
                If CLng((i3 - d3 - d2) / 5) < dpl Then dpl = (i3 - d3 - d2) / 5
            End If
        End If
        If formb = 3 Then
            If dpl > i11 / 3 Or dpl > ds1 / 3 Or dpl > ds2 / 3 Or dpl > ds3 / 3 Or dpl > d3 / 3 Or dpl > (i3 - d3 - d2) / 3 Or dpl > d2 / 3 Then GoTo 234
            If dpl = 0 Then
                dpl = i11 / 5
                If CLng(ds1 / 5) < dpl Then dpl = ds1 / 5
                If CLng(ds2 / 5) < dpl Then dpl = ds2 / 5
                If CLng(ds3 / 5) < dpl Then dpl = ds3 / 5
                If CLng(d3 / 5) < dpl Then dpl = d3 / 5
                If CLng(d2 / 5) < dpl Then dpl = d2 / 5
                If CLng((i3 - d3 - d2) / 5) < dpl Then dpl = (i3 - d3 - d2) / 5
            End If
        End If
        ' Shapes 4 and 5 allow b1 or b2 to be zero; those parts are checked and used only when
        ' positive.
        If formb = 4 Or formb = 5 Then
            If dpl > ds2 / 3 Or dpl > (i3 - d2) / 3 Or dpl > d2 / 3 Then GoTo 234
            If dpl > ds1 / 3 And ds1 > 0 Then GoTo 234
            If dpl > ds3 / 3 And ds3 > 0 Then GoTo 234
            If dpl = 0 Then
                dpl = i11 / 5
                If CLng(ds2 / 5) < dpl Then dpl = ds2 / 5
                If CLng(ds1 / 5) < dpl And ds1 > 0 Then dpl = ds1 / 5
                If CLng(ds3 / 5) < dpl And ds3 > 0 Then dpl = ds3 / 5
                If CLng(d2 / 5) < dpl Then dpl = d2 / 5
                If CLng((i3 - d2) / 5) < dpl Then dpl = (i3 - d2) / 5
            End If
        End If
        ' The circle defaults to D / 10. The ring defaults to a fifth of its wall (D - d) / 2 and
        ' is checked against a third of that wall.
        If formb = 6 Then
            If dpl > i4 / 3 Then GoTo 234
            If dpl = 0 Then
                dpl = i4 / 10
            End If
        End If
        If formb = 7 Then
            If dpl > (i4 - d1) / 2 / 3 Then GoTo 234
            If dpl = 0 Then
                dpl = (i4 - d1) / 2 / 5
            End If
        End If
        ' With an automatic size, small loads refine the mesh. If N, Mx or My is below 0.1 in
        ' magnitude the size is cut tenfold; otherwise, if any is below 1, it is cut fivefold.
        ' Example: dpl = 30 and |Mx| = 0.5 give 6 mm.
        If Val(ResultBoxFour.Text) = 0 And (Math.Abs(Val(ResultBoxThree.Text)) < 0.1 Or Math.Abs(Val(Text1.Text)) < 0.1 Or Math.Abs(Val(Text2.Text)) < 0.1) Then
            dpl = dpl / 10
            GoTo 2309
        End If
        If Val(ResultBoxFour.Text) = 0 And (Math.Abs(Val(ResultBoxThree.Text)) < 1 Or Math.Abs(Val(Text1.Text)) < 1 Or Math.Abs(Val(Text2.Text)) < 1) Then
            dpl = dpl / 5
            GoTo 2309
        End If
        GoTo 2309
234:
        MsgBox("Уменьшите размер конечного элемента.", MsgBoxStyle.Exclamation, "КЭ")
        Exit Sub
2309:
        ' Rounding can leave dpl at 0 for very small parts, in which case it becomes 1 mm. Label
        ' 2309 is also where the angle search restarts, reusing this dpl.
        If dpl = 0 Then dpl = 1
        ' With OptionCheckThree checked, a report is built in sss1 as plain text with ss1 as the
        ' line break. Bracketed text is later coloured blue, and the section and load headings
        ' later serve as anchors for pasting pictures.
        If OptionCheckThree.CheckState = CheckState.Checked Then
            ss1 = vbCrLf
            sss1 = "[Расчет прочности нормального сечения на основе нелинейной деформационной модели согласно требований СП63.13330.2018 п.8.1.20...8.1.30]" + ss1 + ss1
            sss1 = sss1 + "Исходные данные:" + ss1 + ss1
            sss1 = sss1 + "Сечение:" + ss1 + ss1
            If ResultBoxOne.Enabled Then sss1 = sss1 + Label1(0).Text + " " + ResultBoxOne.Text + ss1
            If ResultBoxTwo.Enabled Then sss1 = sss1 + Label2.Text + " " + ResultBoxTwo.Text + ss1
            If ResultBoxSix.Enabled Then sss1 = sss1 + Label1(1).Text + " " + ResultBoxSix.Text + ss1
            If Text5(0).Enabled Then sss1 = sss1 + Label1(2).Text + " " + Text5(0).Text + ss1
            If Text5(1).Enabled Then sss1 = sss1 + Label1(3).Text + " " + Text5(1).Text + ss1
            If Text5(2).Enabled Then sss1 = sss1 + Label1(4).Text + " " + Text5(2).Text + ss1
            If Text5(3).Enabled Then sss1 = sss1 + Label1(5).Text + " " + Text5(3).Text + ss1
            If Text5(5).Enabled Then sss1 = sss1 + Label1(7).Text + " " + Text5(5).Text + ss1
            If Text5(4).Enabled Then sss1 = sss1 + Label1(6).Text + " " + Text5(4).Text + ss1
            sss1 = sss1 + ss1 + "Нагрузки:" + ss1 + ss1
            sss1 = sss1 + "N = " + u1 + "т" + ss1
            sss1 = sss1 + "Mx = " + u2 + "тм" + ss1
            sss1 = sss1 + "My = " + u3 + "тм" + ss1
            If Check2.Checked Then
                sss1 = sss1 + "Qx (в плоскости действия Мx) = " + TextBox1.Text + "т" + ss1
                sss1 = sss1 + "Qy (в плоскости действия Мy)= " + TextBox2.Text + "т" + ss1
            End If
            sss1 = sss1 + ss1 + "Материал:" + ss1 + ss1
            ' The material line is the first checked item of balka.m, and only when the program
            ' has no command-line arguments.
            For kn = 1 To 16
                If balka.m(kn).Checked And Command() = "" Then
                    sss1 = sss1 & balka.m(kn).Text + ss1
                    Exit For
                End If
            Next kn

            sss1 = sss1 & "Rb = " & balka.Text1(5).Text + "кг/см2" + ss1
            sss1 = sss1 & "Rbt = " & balka.Text1(6).Text + "кг/см2" + ss1
            sss1 = sss1 + ss1 + "Принимаем угол наклона S нейтральной оси к вертикальной оси S = " + Format(kk1 * 180 / 3.14159265358979, "0.0##") + " (градусы)" + ss1
            sss1 = sss1 + "Определяем характер эпюры деформаций путем сравнения внешней продольной силы N и внутреннего усилия Nc, определенного по формуле (8.28) при значениях Eb в крайних точках, равных 0 и 0.0035." + ss1
            sss1 = sss1 + ss1 + "Разбиваем сечение на конечные элементы с размером стороны элемента не более " + Format(dpl, "0") + "мм" + ss1
        End If

        If dpl = 0 Then
            MsgBox("Некорректные данные по геометрии сечения !", MsgBoxStyle.Critical, "Исходные данные")
            Exit Sub
        End If
        ' A negative angle goes straight to the failure report.
        If kk1 < 0 Then GoTo 23314
        ' xr is the section's extent across the neutral axis: the distance from the most
        ' compressed corner to the opposite one, measured along the strain gradient. Example: kk1
        ' = 54.2 degrees, b = 300 and h = 500 give 300 * 0.585 + 500 * 0.811, about 581 mm.
        xr = Math.Cos(kk1) * i11 + Math.Sin(kk1) * i3
        ProgressBarOne.Visible = True
        ProgressBarOne.Value = 33
        ProgressBarOne.Refresh()
        ' First pass: the strain runs linearly from s13 = 0.0035 at the most compressed corner to
        ' e0 = 0 at the opposite one, and smn sums the concrete forces, then the bar forces. This
        ' Nc is the largest force whose strain diagram has no tension. Comparing it with N below
        ' chooses between the fully compressed search and the partly tensioned one.
        i1 = 0
        smn = 0
        ' When Mx is zero and no angle is given, the axis is horizontal. A rectangle's strain then
        ' varies only with height, so a single full-width column of elements is exact.
        If k11 = 0 And formb = 1 Then
            dpl2 = i11
        Else
            dpl2 = dpl
        End If
        ' dpl3 is the outer end of the column loop: the width, or the radius for the circle and
        ' ring, where dd is a radius.
        dpl3 = i11
        If formb > 5 Then dpl3 = CLng(i4 / 2)
        ' The mesh walks columns from left to right, with i1 the left edge and dd the right edge
        ' of the current column, in millimetres from the left side (or as radii for the circle).
        ' The counter kk is set to dd at 999, so any jump that moves dd carries into the next
        ' step.
        For kk = dpl2 To dpl3 Step dpl2
            ' The ring's first column starts one element outside the hole, with i1 at the hole's
            ' radius, so no element lies in the hole.
            If formb = 7 And kk < d1 / 2 + dpl Then kk = d1 / 2 + dpl : i1 = d1 / 2
            dd = kk
44:
            i2 = 0
            ' When My is zero and Mx is not, kk1 is 0 and a rectangle's strain depends only on x,
            ' so each column is one full-height element.
            If dk2 = 0 And Math.Abs(dk1) > 0 And formb = 1 Then
                ss2 = i3
            Else
                ss2 = dpl
            End If
            ss3 = i3
            ' For the circle and ring the rows run along the arc: kn is an arc length at radius
            ' dd, up to the circumference 2 * 3.1415 * dd.
            If formb = 6 Or formb = 7 Then ss3 = CLng(2 * 3.1415 * dd)
            ' Inside a column, i2 is the top edge and kn the bottom edge of the current element,
            ' both measured downward from the top.
            For ks2 = ss2 To ss3 Step ss2
                kn = ks2
43:
                ' Shape 5 has material above depth d2 only between b1 and b1 + b0, so elsewhere a
                ' column's first element starts at d2.
                If formb = 5 And (dd <= ds1 Or dd > ds1 + ds2) Then
                    If kn < d2 Then i2 = d2 : kn = d2 + ss2
                End If
                ' Shape 3 is centred on i11 / 2, and its narrower parts leave empty margins. A
                ' column crossing an outer edge of the top part or the bottom part is cut back to
                ' that edge. A column left or right of the top part jumps straight down to the
                ' bottom part at i3 - d3, and a column outside the bottom part as well is
                ' abandoned at 999.
                If formb = 3 Then
                    If dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 - (ds1 + ds2 + ds3) / 2
                    If dd > i11 / 2 - k1 / 2 And i1 < i11 / 2 - k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 - k1 / 2
                End If
                If formb = 3 And dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                If formb = 3 And dd <= i11 / 2 - k1 / 2 And kn > i3 - d3 Then GoTo 999
                If formb = 3 Then
                    If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 + (ds1 + ds2 + ds3) / 2
                    If dd > i11 / 2 + k1 / 2 And i1 < i11 / 2 + k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 + k1 / 2
                End If
                If formb = 3 Then
                    If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                    If dd > i11 / 2 + k1 / 2 And kn > i3 - d3 Then GoTo 999
                End If
                ' Each rectangular element has its centre at (xc, xk) and its area xd in square
                ' metres. Example: i1 = 30, dd = 60, i2 = 0 and kn = 30 give xc = 45, xk = 15 and
                ' xd = 0.0009.
                If formb < 6 Then
                    xk = (kn + i2) / 2
                    xc = (dd + i1) / 2
                    xd = (dd - i1) / 1000000 * (kn - i2)
                Else
                    ' For the circle an element is an annular sector. Its angle is the arc step
                    ' over the radius, and its area is (dd^2 - i1^2) * angle / 2. Its point is
                    ' placed at the mean radius, in the direction kn / dd clockwise from the top,
                    ' around the centre at i4 / 2.
                    dp = (kn - i2) / dd
                    xd = ((dd ^ 2 * dp / 2) - (i1 ^ 2 * dp / 2)) / 1000000
                    xk = i4 / 2 - Math.Cos(kn / dd) * (dd + i1) / 2
                    xc = i4 / 2 + Math.Sin(kn / dd) * (dd + i1) / 2
                End If
                ' dd4 is the element's distance from the most compressed corner, measured across
                ' the neutral axis. For kxr = 1 it is 0 at the top-right corner and xr at the
                ' bottom-left. kxr = 2 flips it so the bottom-left corner leads, and kxr 3 and 4
                ' mirror the section left to right so the top-left or bottom-right corner leads.
                If kxr <= 2 Then
                    dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * xc
                    If kxr = 2 Then dd4 = xr - dd4
                End If
                If kxr >= 3 Then
                    dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * (i11 - xc)
                    If kxr = 4 Then dd4 = xr - dd4
                End If
                ' The strain falls linearly from s13 at dd4 = 0 to e0 at dd4 = xr. Example: dd4 =
                ' 290.5 of xr = 581 gives 0.00175.
                s3 = s13 - (s13 - e0) * dd4 / xr
                ' Concrete stress law: in compression the stress rises linearly to the cap dyr at
                ' strain ebel and stays there; in tension it rises to rbt at 0.0008 and stays at
                ' -rbt beyond. Example: 0.00075 in compression gives half of rb.
                If s3 >= 0 Then
                    If s3 >= 0 And s3 <= ebel Then
                        sh = dyr / ebel * s3
                    Else
                        sh = dyr
                    End If
                Else
                    If Math.Abs(s3) >= 0 And Math.Abs(s3) <= 0.0008 Then
                        sh = rbt / 0.0008 * s3
                    Else
                        sh = -rbt
                    End If
                End If

                'Arm
                If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                    ' An element is left out when its centre falls inside the square of half-size
                    ' mss(4) around a bar whose area exceeds the element's. The concrete a large
                    ' bar occupies is then not counted; the bar's own force is added separately
                    ' below.
                    For i5 = 1 To FlexGridOne.Rows - 2
                        If mss(3, i5) > xd Then
                            If (xc > i11 / 2 + mss(1, i5) - mss(4, i5) And xc < i11 / 2 + mss(1, i5) + mss(4, i5) And xk > i3 / 2 - mss(2, i5) - mss(4, i5) And xk < i3 / 2 - mss(2, i5) + mss(4, i5)) Then
                                GoTo 2342
                            End If
                        End If
                    Next i5
                End If
                ' A stress in t/m2 times an area in square metres adds tonnes.
                smn = smn + sh * xd
2342:
                ' The last element in a column is cut to end exactly at the bottom. With h = 500
                ' and a 30 mm step, after kn = 480 the next step would reach 510, so an element
                ' from 480 to 500 is added by jumping back to 43.
                If formb <= 5 Then
                    If kn + ss2 > i3 And kn < i3 Then
                        i2 = kn : kn = i3 : GoTo 43
                    End If
                End If
                If formb > 5 Then
                    If kn + ss2 > ss3 And kn < ss3 Then
                        i2 = kn : kn = ss3 : GoTo 43
                    End If
                End If
                ' In the columns over shape 2's opening, an element that would end past the
                ' opening's top is cut to end there. On reaching the top, the next element starts
                ' at the opening's bottom, i3 - d3, so no element lies in the opening.
                If formb = 2 And dd > ds1 And dd <= ds1 + ds2 Then
                    If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                        i2 = kn : kn = i3 - d3 - d2
                        GoTo 43
                    End If
                    If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 43
                End If
                ' Shape 3 does the same outside the web: below the top part's depth, the next
                ' element starts at the bottom part's top, i3 - d3.
                If formb = 3 And (dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Or dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) Then
                    If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                        i2 = kn : kn = i3 - d3 - d2
                        GoTo 43
                    End If
                    If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 43
                End If
                ' In shape 4 the columns outside the rib end at the flange's underside, i3 - d2,
                ' where the row loop is left.
                If formb = 4 And (dd <= ds1 Or dd > ds1 + ds2) Then
                    If kn + ss2 > i3 - d2 And kn < i3 - d2 Then
                        i2 = kn : kn = i3 - d2
                        GoTo 43
                    End If
                    If kn = i3 - d2 Then kn = i3 : Exit For
                End If
                ' ks2 is set to kn so that, after any cut or jump, the next element starts where
                ' this one actually ended.
                i2 = kn
                ks2 = kn
            Next ks2
439:
            ' Columns get the same treatment: the last one is cut to end at the width (or outer
            ' radius). For shapes 2, 4 and 5, a column that would cross b1 or b1 + b0 is cut to
            ' end there, so no element straddles a rib or opening edge. Shape 3 uses the web
            ' edges, offset to the centred top part.
            If formb <= 5 Then
                If dd + dpl2 > i11 And dd < i11 Then
                    i1 = dd
                    dd = i11 : GoTo 44
                End If
            End If
            If formb > 5 Then
                If dd + dpl2 > dpl3 And dd < dpl3 Then
                    i1 = dd
                    dd = dpl3 : GoTo 44
                End If
            End If
            If formb >= 2 And formb <= 5 And formb <> 3 Then
                If dd + ss2 > ds1 And dd < ds1 Then
                    i1 = dd : dd = ds1 : GoTo 44
                End If
                If dd + ss2 > ds1 + ds2 And dd < ds1 + ds2 Then
                    i1 = dd : dd = ds1 + ds2 : GoTo 44
                End If
            End If
            If formb = 3 Then
                If dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Then
                    i1 = dd
                    dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1
                    GoTo 44
                ElseIf dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 Then
                    i1 = dd
                    dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2
                    GoTo 44
                End If
            End If
999:
            i1 = dd
            kk = dd
        Next kk
        ' zm2 keeps the concrete-only sum so the report can show the bar part as smn - zm2.
        If OptionCheckThree.CheckState = CheckState.Checked Then
            sss1 = sss1 + ss1 + "По формуле 8.28 сумма Gbi*Abi = " + Format(smn, "0.0##") + "т" + ss1
            zm2 = smn
        End If
        sys9 = sys8
        If (i11 > 300 Or i3 > 300) And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353

        'Arm
        If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
            ' Bar forces for the first pass: each bar's strain comes from the same plane, 0.0035 *
            ' (1 - dd4 / xr). Its stress is elastic up to s11 and capped at the column-6 strength
            ' beyond. Example: a strain of 0.001 with les * 10 = 2e7 gives 20000 t/m2.
            For dd = 1 To FlexGridOne.Rows - 2
                If kxr <= 2 Then
                    dd4 = xr - Math.Cos(kk1) * (i11 / 2 + mss(1, dd)) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                    If kxr = 2 Then dd4 = xr - dd4
                End If
                If kxr >= 3 Then
                    dd4 = xr - Math.Cos(kk1) * (i11 - (i11 / 2 + mss(1, dd))) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                    If kxr = 4 Then dd4 = xr - dd4
                End If
                s11 = mss(6, dd) / (les * 10)
                s3 = 0.0035 - 0.0035 * dd4 / xr
                If s3 >= 0 And s3 < s11 Then
                    s5 = s3 * les * 10
                Else
                    s5 = mss(6, dd)
                End If
                smn = smn + s5 * mss(3, dd)
            Next dd
        End If
        If (i11 > 300 Or i3 > 300) And (dsysss <> Val(sys999) And dsysss + 1 <> Val(sys999) And dsysss - 1 <> Val(sys999)) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812

        If OptionCheckThree.CheckState = CheckState.Checked Then
            sss1 = sss1 + "По формуле 8.28 сумма Gsj*Asj = " + Format(smn - zm2, "0.0##") + "т" + ss1
            sss1 = sss1 + "Nc = Gbi*Abi + Gsj*Asj = " + Format(smn, "0.0##") + "т" + ss1
        End If
        ' CaptionFour shows Nc and the angle in degrees.
        CaptionFour.Text = "Nmax = " & Str(smn) & "т   альфа = " & Str(kk1 * 180 / 3.1415)
        If dsys5 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353
        ProgressBarOne.Visible = True
        ProgressBarOne.Value = 66
        ProgressBarOne.Refresh()
        ' masdd3 keeps each concrete element of the drawing pass for the report's strain table.
        ' Entries 1 and 2 are its centre x and y in millimetres from the left and top, 3 its area
        ' in square millimetres, 4 its strain times 10^8 as a whole number and 5 its OLE colour.
        ' The array grows by 1000 rows whenever ym passes xm.
        ReDim masdd3(5, 1000)
        ' Nc below N means even the 0.0035-to-0 diagram gives too little force, so the whole
        ' section must stay compressed. The search varies the ratio esv of the smaller to the
        ' larger extreme strain between uu = 0 and u = 1, starting at 0.5. ynd = 0 marks the
        ' computing pass, and ynd = 1 the later drawing pass.
        If smn < sm Then
            If OptionCheckThree.CheckState = CheckState.Checked Then
                sss1 = sss1 + ss1 + "Nc < N - эпюра однозначная." + ss1
                xm = 1000
                ym = 1
            End If
            e4 = 0.5
            uu = 0
            u = 1
            ynd = 0
344:
            If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                sss1 = sss1 + "Принимаем отношение деформаций в крайних точках Е1/Е2 = " + Format(e4, "0.0######") + ss1
            End If
            If dsys55 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812
            ' The For over esv runs once per visit; the bisection repeats it by jumping back to
            ' 344. The larger extreme strain esv1 falls from 0.0035 at esv = 0 to 0.002 at esv =
            ' 1. At esv = 0.5 it is 0.00275, with the other extreme at 0.001375.
            For esv = e4 To e4
                esv1 = (35 - 15 * esv) / 10000
                i1 = 0
                smn = 0
                dpl4 = i11
                If k11 = 0 And formb = 1 Then
                    dpl2 = i11
                Else
                    dpl2 = dpl
                End If
                dpl5 = dpl2
                If formb > 5 Then dpl4 = CLng(i4 / 2)
                ' The mesh walk repeats the first pass's rules; only the strain and what is summed
                ' differ.
                For kk = dpl2 To dpl4 Step dpl5
                    If formb = 7 And kk < d1 / 2 + dpl Then kk = d1 / 2 + dpl : i1 = d1 / 2
                    dd = kk
444:
                    i2 = 0
                    If dk2 = 0 And Math.Abs(dk1) > 0 And formb = 1 Then
                        ss2 = i3
                    Else
                        ss2 = dpl
                    End If
                    ss3 = i3
                    If formb = 6 Or formb = 7 Then ss3 = CLng(2 * 3.1415 * dd)
                    For ks2 = ss2 To ss3 Step ss2
                        kn = ks2
434:
                        If formb = 5 And (dd <= ds1 Or dd > ds1 + ds2) Then
                            If kn < d2 Then i2 = d2 : kn = d2 + ss2
                        End If
                        If formb = 3 Then
                            If dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 - (ds1 + ds2 + ds3) / 2
                            If dd > i11 / 2 - k1 / 2 And i1 < i11 / 2 - k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 - k1 / 2
                        End If
                        If formb = 3 And dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                        If formb = 3 And dd <= i11 / 2 - k1 / 2 And kn > i3 - d3 Then GoTo 9992
                        If formb = 3 Then
                            If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 + (ds1 + ds2 + ds3) / 2
                            If dd > i11 / 2 + k1 / 2 And i1 < i11 / 2 + k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 + k1 / 2
                        End If
                        If formb = 3 Then
                            If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                            If dd > i11 / 2 + k1 / 2 And kn > i3 - d3 Then GoTo 9992
                        End If
                        If formb < 6 Then
                            xk = (kn + i2) / 2
                            xc = (dd + i1) / 2
                            xd = Math.Abs(dd - i1) / 1000000 * (kn - i2)
                        Else
                            dp = (kn - i2) / dd
                            xd = ((dd ^ 2 * dp / 2) - (i1 ^ 2 * dp / 2)) / 1000000
                            xk = i4 / 2 - Math.Cos(kn / dd) * (dd + i1) / 2
                            xc = i4 / 2 + Math.Sin(kn / dd) * (dd + i1) / 2
                        End If
                        If kxr <= 2 Then
                            dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * xc
                            If kxr = 2 Then dd4 = xr - dd4
                        End If
                        If kxr >= 3 Then
                            dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * (i11 - xc)
                            If kxr = 4 Then dd4 = xr - dd4
                        End If
                        ' The strain is esv1 at dd4 = 0 and esv * esv1 at dd4 = xr, linear in
                        ' between. For points inside the section it is not negative, so only the
                        ' compressive branch of the stress law is needed.
                        s3 = esv1 * (esv + (xr - dd4) / xr * (1 - esv))
                        If s3 >= 0 And s3 <= ebel Then
                            sh = dyr / ebel * s3
                        Else
                            sh = dyr
                        End If

                        'Arm
                        If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                            For i5 = 1 To FlexGridOne.Rows - 2
                                If mss(3, i5) > xd Then
                                    If (xc > i11 / 2 + mss(1, i5) - mss(4, i5) And xc < i11 / 2 + mss(1, i5) + mss(4, i5) And xk > i3 / 2 - mss(2, i5) - mss(4, i5) And xk < i3 / 2 - mss(2, i5) + mss(4, i5)) Then
                                        GoTo 23421
                                    End If
                                End If
                            Next i5
                        End If
                        smn = smn + sh * xd
                        ' Moments are taken about the section centre, with x to the right and y
                        ' upward, and millimetres turned into metres. Example: an element of 1 t
                        ' at xc = 250 in a 300 wide section adds 0.1 t m to smx. They are summed
                        ' only on the computing pass.
                        If ynd = 0 Then smx = smx + sh * xd * (xc - i11 / 2) / 1000
                        If ynd = 0 Then smy = smy + sh * xd * (i3 / 2 - xk) / 1000
23421:
                        ' On the drawing pass each compressed element is painted from yellow to
                        ' red: the green channel is 255 - 255 * s3 / 0.0035, so 0.0035 is pure red
                        ' and 0.00175 gives 128. When Op1Options(0) is checked, a strain above
                        ' 0.0035 makes that channel negative and the run fails at 23314.
                        If ynd = 1 Then
                            If s3 > 0 Then
                                If Op1Options(0).Checked Then sgn_1 = CLng(255 - 255 * s3 / 0.0035)
                                If sgn_1 < 0 Then GoTo 23314
                                If formb < 6 Then
                                    _borderPen.Width = 1
                                    Dim brush1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, CInt(sgn_1), 0))
                                    _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CInt(sgn_1), 0))
                                    G1.FillRectangle(brush1, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    G1.DrawRectangle(_borderPen, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    brush1.Dispose()
                                Else
                                    _borderPen.Width = 2
                                    _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CInt(sgn_1), 0))
                                    ' Sectors are drawn as arcs, one per millimetre of radius from
                                    ' i1 to dd. The start angle is 90 degrees less kn / dd,
                                    ' wrapped into 0 to 2 pi, and the sweep is the sector's angle.
                                    ' Any part beyond 2 pi is drawn as a second arc starting from
                                    ' 0. The angles are negated because GDI+ measures them
                                    ' clockwise.
                                    dxx = 1.570795 - kn / dd
                                    If dxx < 0 Then dxx = 6.28318 + dxx
                                    dzz = dxx + (kn - i2) / dd
                                    dyy = 0
                                    If dzz > 6.28318 Then
                                        dyy = dzz - 6.28318
                                        dzz = 6.28318
                                    End If
                                    For zzz = i1 To dd
                                        If CInt(2 * zzz * kss) <> 0 Then
                                            G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), -CSng(dxx * 180 / 3.14159), CSng(dxx * 180 / 3.14159) - CSng(dzz * 180 / 3.14159))
                                        End If
                                        If dyy > 0 And CInt(2 * zzz * kss) <> 0 Then
                                            G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), 0, 0 - CSng(dyy * 180 / 3.14159))
                                        End If
                                    Next zzz
                                End If
                                ' The strains of the first and last columns at the top and bottom
                                ' rows are printed at the four corners of the picture.
                                If dd = dpl2 And kn = ss2 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, 20, 0)
                                If dd = i11 And kn = ss2 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, PictureOne.ClientRectangle.Width - 70, 0)
                                If dd = dpl2 And kn = i3 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, 20, PictureOne.ClientRectangle.Height - 10)
                                If dd = i11 And kn = i3 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, PictureOne.ClientRectangle.Width - 70, PictureOne.ClientRectangle.Height - 10)
                                ' Elements are recorded only when a report is being built.
                                If ynd = 1 And OptionCheckThree.CheckState = CheckState.Checked Then
                                    If ym > xm Then
                                        ReDim Preserve masdd3(5, xm + 1000)
                                        xm = xm + 1000
                                    End If
                                    masdd3(1, ym) = (dd + i1) / 2
                                    masdd3(2, ym) = (kn + i2) / 2      ' запоминание эпюры
                                    masdd3(3, ym) = xd * 10 ^ 6
                                    masdd3(4, ym) = s3 * 10 ^ 8
                                    masdd3(5, ym) = RGB(255, CInt(sgn_1), 0)
                                    ym = ym + 1
                                End If
                            End If
                        End If
                        If formb <= 5 Then
                            If kn + ss2 > i3 And kn < i3 Then
                                i2 = kn : kn = i3 : GoTo 434
                            End If
                        End If
                        If formb > 5 Then
                            If kn + ss2 > ss3 And kn < ss3 Then
                                i2 = kn : kn = ss3 : GoTo 434
                            End If
                        End If
                        If formb = 2 And dd > ds1 And dd <= ds1 + ds2 Then
                            If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                                i2 = kn : kn = i3 - d3 - d2
                                GoTo 434
                            End If
                            If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 434
                        End If
                        If formb = 3 And (dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Or dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) Then
                            If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                                i2 = kn : kn = i3 - d3 - d2
                                GoTo 434
                            End If
                            If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 434
                        End If
                        If formb = 4 And (dd <= ds1 Or dd > ds1 + ds2) Then
                            If kn + ss2 > i3 - d2 And kn < i3 - d2 Then
                                i2 = kn : kn = i3 - d2
                                GoTo 434
                            End If
                            If kn = i3 - d2 Then kn = i3 : GoTo 4394
                        End If
                        i2 = kn
4394:
                        ks2 = kn
                    Next ks2
                    If formb <= 5 Then
                        If dd + dpl2 > i11 And dd < i11 Then
                            i1 = dd
                            dd = i11 : GoTo 444
                        End If
                    End If
                    If formb > 5 Then
                        If dd + dpl2 > dpl3 And dd < dpl3 Then
                            i1 = dd
                            dd = dpl3 : GoTo 444
                        End If
                    End If
                    If formb >= 2 And formb <= 5 And formb <> 3 Then
                        If dd + ss2 > ds1 And dd < ds1 Then
                            i1 = dd : dd = ds1 : GoTo 444
                        End If
                        If dd + ss2 > ds1 + ds2 And dd < ds1 + ds2 Then
                            i1 = dd : dd = ds1 + ds2 : GoTo 444
                        End If
                    End If
                    If formb = 3 Then
                        If dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Then
                            i1 = dd
                            dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1
                            GoTo 444
                        ElseIf dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 Then
                            i1 = dd
                            dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2
                            GoTo 444
                        End If
                    End If
9992:
                    i1 = dd
                    kk = dd
                Next kk
                'бетон усилие
                If ynd = 0 Then
                    ' After the computing pass, the concrete-only sums are kept in zm, zm1 and zm2
                    ' so the report can split off the bar parts.
                    zm = smx
                    zm1 = smy
                    zm2 = smn
                End If
                If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                    sss1 = sss1 + ss1 + "По формуле 8.26 сумма Gbi*Abi*Zbxi = " + Format(zm, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.27 сумма Gbi*Abi*Zbyi = " + Format(zm1, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.28 сумма Gbi*Abi = " + Format(zm2, "0.0##") + "т" + ss1
                End If
                If (dsys4 <> 4 Or dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353

                'Arm
                If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                    PictureOne.ForeColor = Color.Black
                    _borderPen.Width = 1
                    ' Bar forces in the fully compressed state use the same strain plane, and each
                    ' bar's moment arm is simply its X or Y from the grid. On the drawing pass
                    ' each compressed bar is drawn as a circle of its diameter in the
                    ' yellow-to-red scale and numbered. Its strain is written in column 4 in the
                    ' same colour.
                    For dd = 1 To FlexGridOne.Rows - 2
                        FlexGridOne.Row = dd
                        FlexGridOne.Col = 3
                        If (dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812
                        If kxr <= 2 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 / 2 + mss(1, dd)) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                            If kxr = 2 Then dd4 = xr - dd4
                        End If
                        If kxr >= 3 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 - (i11 / 2 + mss(1, dd))) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                            If kxr = 4 Then dd4 = xr - dd4
                        End If
                        ' Each bar's own strength divided by les * 10 gives its elastic limit
                        ' strain.
                        s11 = mss(6, dd) / (les * 10)
                        s15 = esv1 * (esv + (xr - dd4) / xr * (1 - esv))
                        If s15 >= 0 And s15 < s11 Then
                            s5 = s15 * les * 10
                        Else
                            s5 = mss(6, dd)
                        End If
                        If ynd = 1 Then
                            If s15 > 0 Then
                                Dim brush2 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, CShort(255 - 255 * s15 / 0.0035), 0))
                                _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 - 255 * s15 / 0.0035), 0))
                                G1.FillEllipse(brush2, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))
                                _borderPen.Color = System.Drawing.Color.Black
                                G1.DrawEllipse(_borderPen, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))

                                ' The number label is offset by the bar's diameter toward the
                                ' section centre, with the direction chosen from the signs of X
                                ' and Y.
                                If mss(1, dd) <= 0 And mss(2, dd) <= 0 Then
                                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                                End If
                                If mss(1, dd) <= 0 And mss(2, dd) >= 0 Then
                                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                                End If
                                If mss(1, dd) >= 0 And mss(2, dd) <= 0 Then
                                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 5
                                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                                End If
                                If mss(1, dd) >= 0 And mss(2, dd) >= 0 Then
                                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                                End If
                                G1.DrawString(Str(FlexGridOne.Row), f, Brushes.Black, x2, y2)
                                FlexGridOne.Col = 4
                                FlexGridOne.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 - 255 * s15 / 0.0035), 0))
                                FlexGridOne.Text = Format(s15, "0.0#####")
                            End If
                        End If
                        smn = smn + s5 * mss(3, dd)
                        If ynd = 0 Then
                            smx = smx + s5 * mss(3, dd) * mss(1, dd) / 1000
                            smy = smy + s5 * mss(3, dd) * mss(2, dd) / 1000
                        End If
                    Next dd
                End If

                If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                    sss1 = sss1 + "По формуле 8.26 сумма Gsj*Asj*Zsxj = " + Format(smx - zm, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.27 сумма Gsj*Asj*Zsyj = " + Format(smy - zm1, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.28 сумма Gsj*Asj = " + Format(smn - zm2, "0.0##") + "т" + ss1
                    sss1 = sss1 + "Nc = Gbi*Abi + Gsj*Asj = " + Format(smn, "0.0##") + "т" + ss1
                    sss1 = sss1 + ss1 + "Максимально допустимые значения моментов :" + ss1
                    sss1 = sss1 + "Mxc = Gbi*Abi*Zbxi + Gsj*Asj*Zsxj = " + Format(smx, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "Myc = Gbi*Abi*Zbyi + Gsj*Asj*Zsyj = " + Format(smy, "0.0##") + "тм" + ss1
                End If

                ' The search stops when the resultant is within 0.001 t of N. Otherwise a
                ' resultant below N raises the lower bound uu, since a larger ratio compresses the
                ' section more evenly and gives more force. A resultant above N lowers the upper
                ' bound u, and the next esv is the midpoint of the two bounds. Both bounds at 1
                ' are reported as failure.
                If Math.Abs(smn - sm) < 0.001 Then GoTo 920
                If ynd = 1 Then GoTo 920
                If uu = 1 And u = 1 Then GoTo 23314
                If smn < sm Then
                    uu = esv
                    e4 = (uu + u) / 2
                    smx = 0
                    smy = 0
                    GoTo 344
                End If
                If smn > sm Then
                    u = esv
                    e4 = (uu + u) / 2
                    smx = 0
                    smy = 0
                    GoTo 344
                End If
            Next esv
            If dsys55 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812
920:
            'масштаб
            If ynd = 0 Then
                ' After convergence, ynd turns to 1 and the picture is cleared. When CheckBox1 is
                ' checked, the converged state is run once more only to draw and record; smx, smy
                ' and the concrete sums are left as the computing pass set them.
                ynd = 1
                G1.Clear(Color.White)
                _borderPen.Width = 1
                If CheckBox1.Checked Then
                    GoTo 344
                End If
            End If
            If dsys5 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353
        Else
            If (dsys4 <> 4 Or dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353
            ' Nc at least N means part of the section is in tension. The search then varies the
            ' depth of the compressed zone, measured across the neutral axis, between uu = 0 and u
            ' = xr, starting halfway, with the extreme concrete strain held at s13 = 0.0035.
            If OptionCheckThree.CheckState = CheckState.Checked Then
                sss1 = sss1 + ss1 + "Nc > N - эпюра двухзначная." + ss1
                ReDim masdd3(5, 1000)
                xm = 1000
                ym = 1
            End If
            e4 = xr / 2
            uu = 0
            u = xr
            ynd = 0
            zmax = 0
            es1 = 0
            eb1 = 0
            esv1 = s13
3441:
            If (dsys44 <> 4 Or dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5) And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812

            If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                sss1 = sss1 + "Принимаем высоту сжатой зоны Х = " + Format(e4, "0.0######") + "мм" + ss1
            End If
            zmax = 0
            For esv = e4 To e4
                ' xn is the compressed depth measured from the corner that dd4 counts from. For
                ' kxr 2 and 4 it is taken as xr - esv, and the bisection below moves its bounds
                ' the other way for those cases.
                kz = 0
                xn = esv
                If kxr = 2 Or kxr = 4 Then xn = xr - esv
                ' With bars, zmax is the largest dd4 of any bar, that is, the bar farthest from
                ' the compressed corner. With 0.0035 at the corner, its strain would be -0.0035 *
                ' (zmax - xn) / xn. When that passes -esult, es1 is set to esult and the tensioned
                ' bars are rescaled below so this bar sits at exactly -esult. Example: xn = 100
                ' and zmax = 500 give -0.014, beyond an esult of 0.01.
                If Check2.CheckState = CheckState.Unchecked Then
                    For k15 = 1 To FlexGridOne.Rows - 2
                        FlexGridOne.Row = k15
                        FlexGridOne.Col = 3
                        If kxr <= 2 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 / 2 + mss(1, k15)) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, k15)))
                            If kxr = 2 Then dd4 = xr - dd4
                        End If
                        If kxr >= 3 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 - (i11 / 2 + mss(1, k15))) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, k15)))
                            If kxr = 4 Then dd4 = xr - dd4
                        End If
                        If dd4 > zmax Then
                            zmax = dd4
                        End If
                    Next k15
                    If zmax > xn Then
                        es1 = -esv1 * (zmax - xn) / xn
                        If es1 < -esult Then
                            es1 = esult
                        Else
                            es1 = 0
                        End If
                    Else
                        es1 = 0
                    End If
                End If
                ' eb1 plays the same role for the concrete's far edge, with the limit 0.00015: it
                ' is non-zero when the linear strain there would pass -0.00015.
                eb1 = -esv1 * (xr - xn) / xn
                If eb1 < -0.00015 Then
                    eb1 = 0.00015
                Else
                    eb1 = 0
                End If

                i1 = 0
                smn = 0
                If k11 = 0 And formb = 1 Then
                    dpl2 = i11
                Else
                    dpl2 = dpl
                End If
                dpl3 = i11
                If formb > 5 Then dpl3 = CLng(i4 / 2)
                For kk = dpl2 To dpl3 Step dpl2
                    If formb = 7 And kk < d1 / 2 + dpl Then kk = d1 / 2 + dpl : i1 = d1 / 2
                    dd = kk
4441:
                    i2 = 0
                    If dk2 = 0 And Math.Abs(dk1) > 0 And formb = 1 Then
                        ss2 = i3
                    Else
                        ss2 = dpl
                    End If
                    ss3 = i3
                    If formb = 6 Or formb = 7 Then ss3 = CLng(2 * 3.1415 * dd)
                    For ks2 = ss2 To ss3 Step ss2
                        kn = ks2
4341:
                        If formb = 5 And (dd <= ds1 Or dd > ds1 + ds2) Then
                            If kn < d2 Then i2 = d2 : kn = d2 + ss2
                        End If
                        If formb = 3 Then
                            If dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 - (ds1 + ds2 + ds3) / 2
                            If dd > i11 / 2 - k1 / 2 And i1 < i11 / 2 - k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 - k1 / 2
                        End If
                        If formb = 3 And dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                        If formb = 3 And dd <= i11 / 2 - k1 / 2 And kn > i3 - d3 Then GoTo 9991
                        If formb = 3 Then
                            If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And i1 < i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then dd = i11 / 2 + (ds1 + ds2 + ds3) / 2
                            If dd > i11 / 2 + k1 / 2 And i1 < i11 / 2 + k1 / 2 And kn > i3 - d3 Then dd = i11 / 2 + k1 / 2
                        End If
                        If formb = 3 Then
                            If dd > i11 / 2 + (ds1 + ds2 + ds3) / 2 And kn <= i3 - d3 - d2 Then i2 = i3 - d3 : kn = i2 + dpl
                            If dd > i11 / 2 + k1 / 2 And kn > i3 - d3 Then GoTo 9991
                        End If
                        If formb < 6 Then
                            xk = (kn + i2) / 2
                            xc = (dd + i1) / 2
                            xd = (dd - i1) / 1000000 * (kn - i2)
                        Else
                            dp = (kn - i2) / dd
                            xd = ((dd ^ 2 * dp / 2) - (i1 ^ 2 * dp / 2)) / 1000000
                            xk = i4 / 2 - Math.Cos(kn / dd) * (dd + i1) / 2
                            xc = i4 / 2 + Math.Sin(kn / dd) * (dd + i1) / 2
                        End If
                        If kxr <= 2 Then
                            dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * xc
                            If kxr = 2 Then dd4 = xr - dd4
                        End If
                        If kxr >= 3 Then
                            dd4 = xr - Math.Sin(kk1) * (i3 - xk) - Math.Cos(kk1) * (i11 - xc)
                            If kxr = 4 Then dd4 = xr - dd4
                        End If
                        ' Compressed concrete: the strain is 0.0035 at the corner and falls to 0
                        ' at the neutral axis, and the stress rises linearly to rb at s14 =
                        ' 0.0015. Example: dd4 = xn / 2 gives 0.00175 and the full rb.
                        If dd4 < xn Then
                            s3 = esv1 * (xn - dd4) / xn
                            If s3 >= 0 And s3 <= s14 Then
                                sh = dyr / s14 * s3
                            Else
                                sh = dyr
                            End If

                            'Arm
                            If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                                For i5 = 1 To FlexGridOne.Rows - 2
                                    If mss(3, i5) > xd Then
                                        If (xc > i11 / 2 + mss(1, i5) - mss(4, i5) And xc < i11 / 2 + mss(1, i5) + mss(4, i5) And xk > i3 / 2 - mss(2, i5) - mss(4, i5) And xk < i3 / 2 - mss(2, i5) + mss(4, i5)) Then
                                            GoTo 23422
                                        End If
                                    End If
                                Next i5
                            End If
                            smn = smn + sh * xd
                            If ynd = 0 Then
                                s17 = sh * xd * (xc - i11 / 2) / 1000
                                smx = smx + s17
                                smy = smy + sh * xd * (i3 / 2 - xk) / 1000
                            End If
23422:
                        Else
                            ' Concrete in tension counts only for a section without bars or with
                            ' Check1 checked. Its strain follows the compressed side's slope. For
                            ' a plain section whose far edge would pass -0.00015, the strain is
                            ' instead scaled so that edge sits at -0.00015. An element strained
                            ' beyond -0.00015 adds nothing.
                            If FlexGridOne.Rows < 3 Or Check2.CheckState = CheckState.Checked Or Check1.CheckState = CheckState.Checked Then
                                If eb1 = 0 Or Check1.CheckState = CheckState.Checked Then s3 = -esv1 * (dd4 - xn) / xn
                                If eb1 <> 0 And (Check2.CheckState = CheckState.Checked Or FlexGridOne.Rows < 3) Then
                                    s3 = -0.00015 * (dd4 - xn) / (xr - xn)
                                End If
                                If Math.Abs(s3) >= 0 And Math.Abs(s3) <= 0.0008 Then
                                    sh = rbt / 0.0008 * s3
                                Else
                                    sh = -rbt
                                End If

                                If s3 < -0.00015 Then
                                Else
                                    'Arm
                                    If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                                        For i5 = 1 To FlexGridOne.Rows - 2
                                            If mss(3, i5) > xd Then
                                                If (xc > i11 / 2 + mss(1, i5) - mss(4, i5) And xc < i11 / 2 + mss(1, i5) + mss(4, i5) And xk > i3 / 2 - mss(2, i5) - mss(4, i5) And xk < i3 / 2 - mss(2, i5) + mss(4, i5)) Then
                                                    GoTo 2834
                                                End If
                                            End If
                                        Next i5
                                    End If
                                    smn = smn + sh * xd
                                    If ynd = 0 Then
                                        smx = smx + sh * xd * (xc - i11 / 2) / 1000
                                        smy = smy + sh * xd * (i3 / 2 - xk) / 1000
                                    End If
                                End If
2834:
                            Else
                                ' With bars and Check1 off, the tensioned concrete carries
                                ' nothing. Its strain is still worked out, from the steel limit
                                ' when es1 is set, but only for the picture and the report table.
                                If es1 = 0 Then s3 = -esv1 * (dd4 - xn) / xn
                                If es1 <> 0 Then
                                    s3 = -es1 * (dd4 - xn) / (xr - xn)
                                End If
                            End If
                        End If
4432:
                        ' Colours on the drawing pass: compression goes from yellow to red over 0
                        ' to 0.0035, and tension from yellow to green over 0 to 0.025. Any other
                        ' strain leaves the element unpainted, and it is recorded as white.
                        If ynd = 1 Then
                            sgn_1 = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White)
                            If formb < 6 Then
                                _borderPen.Width = 1
                                If s3 > 0 And s3 <= 0.0035 Then
                                    sgn_1 = RGB(255, CShort(255 - 255 * s3 / 0.0035), 0)
                                    _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 - 255 * s3 / 0.0035), 0))
                                    Dim brush3 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, CShort(255 - 255 * s3 / 0.0035), 0))
                                    G1.FillRectangle(brush3, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    G1.DrawRectangle(_borderPen, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    brush3.Dispose()
                                End If
                                If s3 < 0 And s3 > -0.025 Then
                                    sgn_1 = RGB(CShort(255 - 255 * Math.Abs(s3) / 0.025), 255, 0)
                                    _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(CShort(255 - 255 * Math.Abs(s3) / 0.025), 255, 0))
                                    Dim brush4 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CShort(255 - 255 * Math.Abs(s3) / 0.025), 255, 0))
                                    G1.FillRectangle(brush4, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    G1.DrawRectangle(_borderPen, xx + i1 * kss, yy + i2 * kss, (dd - i1) * kss, (kn - i2) * kss)
                                    brush4.Dispose()
                                End If
                            Else
                                _borderPen.Width = 2
                                dxx = 1.570795 - kn / dd
                                If dxx < 0 Then dxx = 6.28318 + dxx
                                dzz = dxx + (kn - i2) / dd
                                dyy = 0
                                If dzz > 6.28318 Then
                                    dyy = dzz - 6.28318
                                    dzz = 6.28318
                                End If
                                For zzz = i1 To dd
                                    If s3 > 0 Then
                                        sgn_1 = RGB(255, CShort(255 - 255 * s3 / 0.0035), 0)
                                        _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 - 255 * s3 / 0.0035), 0))
                                        If CInt(2 * zzz * kss) <> 0 Then
                                            G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), -CSng(dxx * 180 / 3.14159), CSng(dxx * 180 / 3.14159) - CSng(dzz * 180 / 3.14159))
                                        End If
                                    End If
                                    If s3 > 0 And dyy > 0 And CInt(2 * zzz * kss) <> 0 Then
                                        G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), 0, 0 - CSng(dyy * 180 / 3.14159))
                                    End If
                                    If s3 < 0 And s3 > -0.025 Then
                                        sgn_1 = RGB(CShort(255 - 255 * Math.Abs(s3) / 0.025), 255, 0)
                                        _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(CShort(255 - 255 * Math.Abs(s3) / 0.025), 255, 0))
                                        If CInt(2 * zzz * kss) <> 0 Then
                                            G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), -CSng(dxx * 180 / 3.14159), CSng(dxx * 180 / 3.14159) - CSng(dzz * 180 / 3.14159))
                                        End If
                                        If dyy > 0 And CInt(2 * zzz * kss) <> 0 Then
                                            G1.DrawArc(_borderPen, CInt(xx + i4 / 2 * kss - zzz * kss), CInt(yy + i4 / 2 * kss - zzz * kss), CInt(2 * zzz * kss), CInt(2 * zzz * kss), 0, 0 - CSng(dyy * 180 / 3.14159))
                                        End If
                                    End If
                                Next zzz
                            End If
                            If dd = dpl2 And kn = ss2 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, 20, 0)
                            If dd = i11 And kn = ss2 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, PictureOne.ClientRectangle.Width - 70, 0)
                            If dd = dpl2 And kn = i3 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, 20, PictureOne.ClientRectangle.Height - 10)
                            If dd = i11 And kn = i3 Then G1.DrawString(Format(s3, "0.0#######"), f, Brushes.Black, PictureOne.ClientRectangle.Width - 70, PictureOne.ClientRectangle.Height - 10)
                            If ynd = 1 And OptionCheckThree.CheckState = CheckState.Checked Then
                                If ym > xm Then
                                    ReDim Preserve masdd3(5, xm + 1000)
                                    xm = xm + 1000
                                End If

                                masdd3(1, ym) = (dd + i1) / 2
                                bb1 = kn
                                bb2 = i2
                                masdd3(2, ym) = (bb1 + bb2) / 2
                                masdd3(3, ym) = xd * 10 ^ 6
                                masdd3(4, ym) = s3 * 10 ^ 8
                                masdd3(5, ym) = CLng(sgn_1)
                                ym = ym + 1
                            End If
                        End If
                        If formb <= 5 Then
                            If kn + ss2 > i3 And kn < i3 Then
                                i2 = kn : kn = i3 : GoTo 4341
                            End If
                        End If
                        If formb > 5 Then
                            If kn + ss2 > ss3 And kn < ss3 Then
                                i2 = kn : kn = ss3 : GoTo 4341
                            End If
                        End If
                        If formb = 2 And dd > ds1 And dd <= ds1 + ds2 Then
                            If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                                i2 = kn : kn = i3 - d3 - d2
                                GoTo 4341
                            End If
                            If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 4341
                        End If
                        If formb = 3 And (dd <= i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Or dd > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) Then
                            If kn + ss2 > i3 - d3 - d2 And kn < i3 - d3 - d2 Then
                                i2 = kn : kn = i3 - d3 - d2
                                GoTo 4341
                            End If
                            If kn = i3 - d3 - d2 Then kn = i3 - d3 + ss2 : i2 = i3 - d3 : GoTo 4341
                        End If
                        If formb = 4 And (dd <= ds1 Or dd > ds1 + ds2) Then
                            If kn + ss2 > i3 - d2 And kn < i3 - d2 Then
                                i2 = kn : kn = i3 - d2
                                GoTo 4341
                            End If
                            If kn = i3 - d2 Then kn = i3 : GoTo 43913
                        End If
                        i2 = kn
43913:
                        ks2 = kn
                    Next ks2

                    If formb <= 5 Then
                        If dd + dpl2 > i11 And dd < i11 Then
                            i1 = dd
                            dd = i11 : GoTo 4441
                        End If
                    End If
                    If formb > 5 Then
                        If dd + dpl2 > dpl3 And dd < dpl3 Then
                            i1 = dd
                            dd = dpl3 : GoTo 4441
                        End If
                    End If
                    If formb >= 2 And formb <= 5 And formb <> 3 Then
                        If dd + ss2 > ds1 And dd < ds1 Then
                            i1 = dd : dd = ds1 : GoTo 4441
                        End If
                        If dd + ss2 > ds1 + ds2 And dd < ds1 + ds2 Then
                            i1 = dd : dd = ds1 + ds2 : GoTo 4441
                        End If
                    End If
                    If formb = 3 Then
                        If dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 Then
                            i1 = dd
                            dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1
                            GoTo 4441
                        ElseIf dd + ss2 > i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 And dd < i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2 Then
                            i1 = dd
                            dd = i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2
                            GoTo 4441
                        End If
                    End If
9991:
                    i1 = dd
                    kk = dd
                Next kk
                If dsys5 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 4353
                If ynd = 0 Then
                    zm = smx
                    zm1 = smy
                    zm2 = smn
                End If
                If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                    sss1 = sss1 + ss1 + "По формуле 8.26 сумма Gbi*Abi*Zbxi = " + Format(zm, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.27 сумма Gbi*Abi*Zbyi = " + Format(zm1, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.28 сумма Gbi*Abi = " + Format(zm2, "0.0##") + "т" + ss1
                End If
                ' zs sums the bar forces, which are added to smn after the loop.
                zs = 0
                If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then
                    PictureOne.ForeColor = Color.Black
                    _borderPen.Color = Color.Black
                    _borderPen.Width = 1
                    If dsys55 <> 5 And (i_obrovik = 0 Or i_obrovik = 1 And Command() = "") Then GoTo 5812
                    ' Bars in the partly tensioned state: compressed bars take the concrete's
                    ' strain, and tensioned bars take the plane's slope, or, when es1 is set, a
                    ' strain scaled so the farthest bar is at -esult. The elastic limit uses the
                    ' column-6 strength on the compressed side and column 5 on the tensioned side.
                    ' Beyond that limit the stress equals that strength, with the strain's sign.
                    For dd = 1 To FlexGridOne.Rows - 2
                        FlexGridOne.Row = dd
                        FlexGridOne.Col = 3
                        If kxr <= 2 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 / 2 + mss(1, dd)) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                            If kxr = 2 Then dd4 = xr - dd4
                        End If
                        If kxr >= 3 Then
                            dd4 = xr - Math.Cos(kk1) * (i11 - (i11 / 2 + mss(1, dd))) - Math.Sin(kk1) * (i3 - (i3 / 2 - mss(2, dd)))
                            If kxr = 4 Then dd4 = xr - dd4
                        End If
                        ' Example: xn = 100 and a bar at dd4 = 300, with es1 = 0, gives -0.0035 *
                        ' 200 / 100 = -0.007.
                        If dd4 < xn Then
                            s15 = esv1 * (xn - dd4) / xn
                        Else
                            If es1 = 0 Then s15 = -esv1 * (dd4 - xn) / xn
                            If es1 <> 0 Then
                                s15 = -es1 * (dd4 - xn) / (zmax - xn)
                            End If
                        End If
                        If dd4 < xn Then
                            s11 = mss(6, dd) / (les * 10)
                        Else
                            s11 = mss(5, dd) / (les * 10)
                        End If
                        If Math.Abs(s15) >= 0 And Math.Abs(s15) < s11 Then
                            s5 = s15 * les * 10
                        Else
                            If s15 >= 0 Then
                                s5 = mss(6, dd) * Math.Sign(s15)
                            Else
                                s5 = mss(5, dd) * Math.Sign(s15)
                            End If
                        End If
                        If ynd = 1 Then
                            If s15 > 0 Then
                                Dim brush5 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, CShort(255 - 255 * s15 / 0.0035), 0))
                                vrid = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 - 255 * s15 / 0.0035), 0))
                                G1.FillEllipse(brush5, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))
                                G1.DrawEllipse(_borderPen, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))
                            Else
                                Dim brush6 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CShort(255 - 255 * Math.Abs(s15) / 0.025), 255, 0))
                                vrid = System.Drawing.ColorTranslator.FromOle(RGB(CShort(255 - 255 * Math.Abs(s15) / 0.025), 255, 0))
                                G1.FillEllipse(brush6, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))
                                G1.DrawEllipse(_borderPen, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))
                            End If
                            If mss(1, dd) <= 0 And mss(2, dd) <= 0 Then
                                y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                                x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                            End If
                            If mss(1, dd) <= 0 And mss(2, dd) >= 0 Then
                                y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                                x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                            End If
                            If mss(1, dd) >= 0 And mss(2, dd) <= 0 Then
                                y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 5
                                x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                            End If
                            If mss(1, dd) >= 0 And mss(2, dd) >= 0 Then
                                y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                                x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                            End If
                            G1.DrawString(Str(FlexGridOne.Row), f, Brushes.Black, x2, y2)
                            FlexGridOne.Col = 4
                            FlexGridOne.CellBackColor = vrid
                            FlexGridOne.Text = Format(s15, "0.0#####")
                        End If
                        zs = zs + s5 * mss(3, dd)
                        If ynd = 0 Then
                            smx = smx + s5 * mss(3, dd) * mss(1, dd) / 1000
                            smy = smy + s5 * mss(3, dd) * mss(2, dd) / 1000
                        End If
                    Next dd
                End If
                smn = smn + zs
                If OptionCheckThree.CheckState = CheckState.Checked And ynd = 1 Then
                    sss1 = sss1 + "По формуле 8.26 сумма Gsj*Asj*Zsxj = " + Format(smx - zm, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.27 сумма Gsj*Asj*Zsyj = " + Format(smy - zm1, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "По формуле 8.28 сумма Gsj*Asj = " + Format(smn - zm2, "0.0##") + "т" + ss1
                    sss1 = sss1 + "Nc = Gbi*Abi + Gsj*Asj = " + Format(smn, "0.0##") + "т" + ss1
                    sss1 = sss1 + ss1 + "Максимально допустимые значения моментов :" + ss1
                    sss1 = sss1 + "Mxc = Gbi*Abi*Zbxi + Gsj*Asj*Zsxj = " + Format(smx, "0.0##") + "тм" + ss1
                    sss1 = sss1 + "Myc = Gbi*Abi*Zbyi + Gsj*Asj*Zsyj = " + Format(smy, "0.0##") + "тм" + ss1
                End If
                ' The search stops within 0.001 t of N. A depth that reaches either end of 0 to xr
                ' means no balance was found, and the run fails.
                If Math.Abs(smn - sm) < 0.001 Then
                    Exit For
                End If
                If esv > xr - 0.0000001 Or esv < 0.0000001 Then GoTo 23314
                If ynd = 1 Then Exit For
                ' For kxr 1 and 3, too much force shrinks the compressed zone by lowering u, and
                ' too little enlarges it by raising uu. For kxr 2 and 4, where xn is counted from
                ' the other end, the roles swap.
                If (smn > sm And (kxr = 1 Or kxr = 3)) Or (smn < sm And (kxr = 2 Or kxr = 4)) Then
                    u = esv
                    e4 = (uu + u) / 2
                    smx = 0
                    smy = 0
                    GoTo 3441
                End If
                uu = esv
                e4 = (uu + u) / 2
                smx = 0
                smy = 0
                GoTo 3441
            Next esv
9201:
            ' This is the drawing pass, handled as at 920.
            If ynd = 0 Then
                ynd = 1
                G1.Clear(Color.White)
                _borderPen.Width = 1
                If CheckBox1.Checked Then GoTo 3441
            End If
        End If

        ' CaptionFive shows the resultant of the last pass.
        CaptionFive.Text = "N = " & Str(smn) & "т"
9453:
        ' Label 9453 is reached by every branch that draws: the pure axial case and both searches.
        ' PictureTwo gets a red-to-yellow gradient and PictureThree a green-to-yellow one as
        ' colour keys. The section outline is then drawn over the elements in thick black for the
        ' pressed shape.
        If CheckBox1.Checked Then
            For kn = 0 To PictureTwo.ClientRectangle.Width
                _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, CShort(255 / PictureTwo.ClientRectangle.Width * kn), 0))
                G2.DrawLine(_borderPen, kn, 0, kn, PictureTwo.Height)
            Next kn             'линии эпюры
            For kn = 0 To PictureThree.ClientRectangle.Width
                _borderPen.Color = System.Drawing.ColorTranslator.FromOle(RGB(CShort(255 / PictureThree.ClientRectangle.Width * kn), 255, 0))
                G3.DrawLine(_borderPen, kn, 0, kn, PictureTwo.Height)
            Next kn

            If formb = 1 Then
                PictureOne.ForeColor = Color.Black
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                G1.DrawRectangle(_borderPen, xx, yy, i11 * kss, i3 * kss)
            End If
            If formb = 2 Then
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                PictureOne.ForeColor = Color.Black
                G1.DrawRectangle(_borderPen, xx, yy, i11 * kss, i3 * kss)
                G1.DrawRectangle(_borderPen, xx + ds1 * kss, yy + (i3 - d2 - d3) * kss, ds2 * kss, d2 * kss)
            End If
            If formb = 3 Then
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                PictureOne.ForeColor = Color.Black
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2) * kss), yy, CSng(xx + (i11 / 2 + (ds1 + ds2 + ds3) / 2) * kss), yy)
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - k1 / 2) * kss), CSng(yy + i3 * kss), CSng(xx + (i11 / 2 + k1 / 2) * kss), CSng(yy + i3 * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2) * kss), CSng(yy + (i3 - d3 - d2) * kss), CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1) * kss), CSng(yy + (i3 - d3 - d2) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) * kss), CSng(yy + (i3 - d3 - d2) * kss), CSng(xx + (i11 / 2 + (ds1 + ds2 + ds3) / 2) * kss), CSng(yy + (i3 - d3 - d2) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - k1 / 2) * kss), CSng(yy + (i3 - d3) * kss), CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1) * kss), CSng(yy + (i3 - d3) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) * kss), CSng(yy + (i3 - d3) * kss), CSng(xx + (i11 / 2 + k1 / 2) * kss), CSng(yy + (i3 - d3) * kss))

                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2) * kss), yy, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2) * kss), CSng(yy + (i3 - d3 - d2) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 + (ds1 + ds2 + ds3) / 2) * kss), yy, CSng(xx + (i11 / 2 + (ds1 + ds2 + ds3) / 2) * kss), CSng(yy + (i3 - d3 - d2) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - k1 / 2) * kss), CSng(yy + i3 * kss), CSng(xx + (i11 / 2 - k1 / 2) * kss), CSng(yy + (i3 - d3) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 + k1 / 2) * kss), CSng(yy + i3 * kss), CSng(xx + (i11 / 2 + k1 / 2) * kss), CSng(yy + (i3 - d3) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1) * kss), CSng(yy + (i3 - d3 - d2) * kss), CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1) * kss), CSng(yy + (i3 - d3) * kss))
                G1.DrawLine(_borderPen, CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) * kss), CSng(yy + (i3 - d3 - d2) * kss), CSng(xx + (i11 / 2 - (ds1 + ds2 + ds3) / 2 + ds1 + ds2) * kss), CSng(yy + (i3 - d3) * kss))
            End If
            If formb = 4 Then
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                PictureOne.ForeColor = Color.Black
                G1.DrawLine(_borderPen, xx, yy, xx + i11 * kss, yy)
                G1.DrawLine(_borderPen, xx + ds1 * kss, yy + i3 * kss, xx + (ds1 + ds2) * kss, yy + i3 * kss)
                G1.DrawLine(_borderPen, xx, yy + (i3 - d2) * kss, xx + ds1 * kss, yy + (i3 - d2) * kss)
                G1.DrawLine(_borderPen, xx + (ds1 + ds2) * kss, yy + (i3 - d2) * kss, xx + i11 * kss, yy + (i3 - d2) * kss)
                G1.DrawLine(_borderPen, xx, yy, xx, yy + (i3 - d2) * kss)
                G1.DrawLine(_borderPen, xx + i11 * kss, yy, xx + i11 * kss, yy + (i3 - d2) * kss)
                G1.DrawLine(_borderPen, xx + ds1 * kss, yy + (i3 - d2) * kss, xx + ds1 * kss, yy + i3 * kss)
                G1.DrawLine(_borderPen, xx + (ds1 + ds2) * kss, yy + (i3 - d2) * kss, xx + (ds1 + ds2) * kss, yy + i3 * kss)
            End If
            If formb = 5 Then
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                PictureOne.ForeColor = Color.Black
                G1.DrawLine(_borderPen, xx, yy + i3 * kss, xx + i11 * kss, yy + i3 * kss)
                G1.DrawLine(_borderPen, xx + ds1 * kss, yy, xx + (ds1 + ds2) * kss, yy)
                G1.DrawLine(_borderPen, xx, yy + d2 * kss, xx + ds1 * kss, yy + d2 * kss)
                G1.DrawLine(_borderPen, xx + (ds1 + ds2) * kss, yy + d2 * kss, xx + i11 * kss, yy + d2 * kss)
                G1.DrawLine(_borderPen, xx, yy + d2 * kss, xx, yy + i3 * kss)
                G1.DrawLine(_borderPen, xx + i11 * kss, yy + d2 * kss, xx + i11 * kss, yy + i3 * kss)
                G1.DrawLine(_borderPen, xx + ds1 * kss, yy + d2 * kss, xx + ds1 * kss, yy)
                G1.DrawLine(_borderPen, xx + (ds1 + ds2) * kss, yy + d2 * kss, xx + (ds1 + ds2) * kss, yy)
            End If
            If formb > 5 Then
                _borderPen.Width = 3
                _borderPen.Color = Color.Black
                PictureOne.ForeColor = Color.Black
                G1.DrawEllipse(_borderPen, CSng(xx + i4 / 2 * kss - i4 / 2 * kss), CSng(yy + i4 / 2 * kss - i4 / 2 * kss), CSng(i4 * kss), CSng(i4 * kss))
                If formb = 7 Then
                    G1.DrawEllipse(_borderPen, CSng(xx + i4 / 2 * kss - d1 / 2 * kss), CSng(yy + i4 / 2 * kss - d1 / 2 * kss), CSng(d1 * kss), CSng(d1 * kss))
                End If
            End If
            ' A small red cross, labelled X0Y, marks the section centre, which is the origin of
            ' the bar coordinates.
            _borderPen.Width = 2
            _borderPen.Color = Color.Red
            G1.DrawRectangle(_borderPen, CInt(xx + i11 / 2 * kss) - 1, CInt(yy + i3 / 2 * kss) - 5, 2, 10)
            G1.DrawRectangle(_borderPen, CInt(xx + i11 / 2 * kss) - 5, CInt(yy + i3 / 2 * kss) - 1, 10, 2)
            G1.DrawString("X0Y", f, Brushes.Black, CInt(xx + i11 / 2 * kss) + 5, CInt(yy + i3 / 2 * kss) - 5)
            _borderPen.Color = Color.Black
        End If
        ' In the pure axial case there are no strains, so the bars are drawn as plain numbered
        ' outlines and the run ends there.
        If dk1 = 0 And dk2 = 0 And Check2.CheckState = CheckState.Unchecked And CheckBox1.Checked Then
            FlexGridOne.Col = 3
            _borderPen.Width = 1
            For dd = 1 To FlexGridOne.Rows - 2
                FlexGridOne.Row = dd
                G1.DrawEllipse(_borderPen, CSng(xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) / 2 * kss), CSng(Val(FlexGridOne.Text) * kss), CSng(Val(FlexGridOne.Text) * kss))

                If mss(1, dd) <= 0 And mss(2, dd) <= 0 Then
                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                End If
                If mss(1, dd) <= 0 And mss(2, dd) >= 0 Then
                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss + Val(FlexGridOne.Text) * kss
                End If
                If mss(1, dd) >= 0 And mss(2, dd) <= 0 Then
                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss - Val(FlexGridOne.Text) * kss - 5
                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                End If
                If mss(1, dd) >= 0 And mss(2, dd) >= 0 Then
                    y2 = yy + (i3 / 2 - mss(2, dd)) * kss + Val(FlexGridOne.Text) * kss
                    x2 = xx + (i11 / 2 + mss(1, dd)) * kss - Val(FlexGridOne.Text) * kss - 10
                End If
                G1.DrawString(Str(FlexGridOne.Row), f, Brushes.Black, x2, y2)
            Next dd
            PictureOne.Image = bmp1
            Exit Sub
        End If

        ' Any other pure axial run also ends here.
        If dk1 = 0 And dk2 = 0 Then
            If CheckBox1.Checked Then PictureOne.Image = bmp1
            Exit Sub
        End If
        ' The angle search runs only when both moments are non-zero and no angle is fixed. When
        ' smx and smy have the signs of Mx and My but the wrong proportion, the angle is turned
        ' and everything reruns from 2309. If My's capacity falls short while Mx's is exceeded,
        ' the angle grows; in the opposite case it shrinks. Steps are 1 degree until the direction
        ' first reverses; g6 then becomes 10 and every later step is 0.1 degree.
        If dk1 <> 0 And dk2 <> 0 And Val(Text4.Text) = 0 Then
            If Math.Sign(smy) = Math.Sign(dk2) And Math.Sign(smx) = Math.Sign(dk1) Then
                If Math.Abs(smy) < Math.Abs(dk2) And Math.Abs(smx) > Math.Abs(dk1) Then
                    If g6 = -1 Then g6 = 10
                    If g6 = 0 Then g6 = 1
                    kk1 = kk1 + 3.14159265358979 / 180 / Math.Abs(g6)
                    smx = 0
                    smy = 0
                    GoTo 2309
                End If
                If Math.Abs(smy) > Math.Abs(dk2) And Math.Abs(smx) < Math.Abs(dk1) Then
                    If g6 = 1 Then g6 = 10
                    If g6 = 0 Then g6 = -1
                    kk1 = kk1 - 3.14159265358979 / 180 / Math.Abs(g6)
                    smx = 0
                    smy = 0
                    GoTo 2309
                End If
            End If
            ' When exactly one resisting moment has the wrong sign, the angle first moves up by 1
            ' degree, and g7 records the mismatch as the sum of the two magnitudes. On the next
            ' rerun the new mismatch g5 is compared with it. If smaller, upward steps continue (g8
            ' = 2); if larger, g8 = -1 steps back down by 1 degree per rerun. Example: 40 degrees
            ' goes to 41; if that is worse, it returns to 40, then 39, and so on.
            If Math.Sign(smy) <> Math.Sign(dk2) And Math.Sign(smx) = Math.Sign(dk1) Or Math.Sign(smy) = Math.Sign(dk2) And Math.Sign(smx) <> Math.Sign(dk1) Then
                If g8 = 0 Then
                    kk1 = kk1 + 3.14159265358979 / 180
                    If Math.Sign(smy) <> Math.Sign(dk2) Then g7 = Math.Abs(smy) + Math.Abs(dk2)
                    If Math.Sign(smx) <> Math.Sign(dk1) Then g7 = Math.Abs(smx) + Math.Abs(dk1)
                    g8 = 1
                Else
                    If g8 = 1 Then
                        If Math.Sign(smy) <> Math.Sign(dk2) Then g5 = Math.Abs(smy) + Math.Abs(dk2)
                        If Math.Sign(smx) <> Math.Sign(dk1) Then g5 = Math.Abs(smx) + Math.Abs(dk1)
                        If g5 < g7 Then g8 = 2 Else g8 = -1
                    End If
                    If g8 = 2 Then kk1 = kk1 + 3.14159265358979 / 180
                    If g8 = -1 Then kk1 = kk1 - 3.14159265358979 / 180
                End If
934:
                smx = 0
                smy = 0
                ' The angle stays within 0 to about 90 degrees (1.57075 radians). Outside that
                ' range the search stops and the results so far are shown.
                If kk1 < 0 Or kk1 > 1.57075 Then GoTo 4556
                GoTo 2309
            End If
        End If

4556:
        ' Shows the results of the last pass: the element size, the resisting moments and the
        ' angle. If a resisting moment still has the wrong sign for a non-zero load moment, the
        ' section fails. Otherwise the moment utilisation is worked out at L2p1.
        Label20.Text = "КЭ: " + Format(dpl, "0")
        ProgressBarOne.Visible = False
        Label14.Text = "МАХ допустимый момент Мх = " + Format(smx, "0.0###")
        Label15.Text = "МАХ допустимый момент My = " + Format(smy, "0.0###")
        Label16.Text = "Угол наклона =" + Format(kk1 * 180 / 3.14159265358979, "0.0###")
        Me.Refresh()
        If Math.Sign(smx) <> Math.Sign(dk1) And dk1 <> 0 Or Math.Sign(smy) <> Math.Sign(dk2) And dk2 <> 0 Then
        Else
            GoTo L2p1
        End If
23314:
        ' On failure both utilisations become -1, which is what the Text10 handshake writes back.
        Text6.Text = "Прочность не обеспечена"
        nkfn = -1
        nkfm = -1
        If OptionCheckThree.CheckState = CheckState.Checked Then
            sss1 = sss1 + ss1 + "Прочность не обеспечена!" + ss1
        End If
        Text6.Visible = True
        Text6.BackColor = Color.Red
        ' With a fixed angle the picture and the bar strains are kept; otherwise they are cleared.
        If Val(Text4.Text) <> 0 Then
        Else
            FlexGridOne.Col = 4
            For kn = 1 To FlexGridOne.Rows - 2
                FlexGridOne.Row = kn
                FlexGridOne.CellBackColor = Color.White
                FlexGridOne.Text = ""
            Next kn
            G1.Clear(Color.White)
            Label14.Text = ""
            Label15.Text = ""
        End If
988:
        ' After a failure, only the axial utilisation at 3985 is updated.
        ProgressBarOne.Visible = False
        GoTo 3985
L2p1:
        ' The moment utilisation is the sum of the load moments over the sum of the resisting
        ' ones. Example: Mx = 10 and My = 5 against capacities of 20 and 10 give 0.5, shown green.
        x1 = (Math.Abs(dk1) + Math.Abs(dk2)) / (Math.Abs(smx) + Math.Abs(smy))
        Text6.Visible = True
        Text6.Text = "Коэффициент использования M: " + Format(x1, "0.0##")
        nkfm = x1
        If x1 <= 0.9 Then Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        If x1 > 0.9 And x1 <= 1 Then Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
        If x1 > 1 Then Text6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        If OptionCheckThree.CheckState = CheckState.Checked Then
            If x1 > 1 Then sss1 = sss1 + ss1 + "Прочность не обеспечена!" + ss1
            If x1 <= 1 Then sss1 = sss1 + ss1 + "Прочность обеспечена." + ss1
            sss1 = sss1 + "Коэффициент использования K(М) = " + Format(x1, "0.0##") + ss1
            ' K(N) is added to the report only when it exceeds K(M).
            If smn <> 0 Then
                If sm < 0 Then nc1 = Math.Abs(nc2)
                If Math.Abs(sm) / nc1 > nkfm Then sss1 = sss1 + "Коэффициент использования K(N) = " + Format(Math.Abs(sm) / nc1, "0.0##") + ss1
            End If

            ' These captions mark where the bar table and the section picture are pasted further
            ' down.
            If FlexGridOne.Rows >= 3 And Check2.CheckState = CheckState.Unchecked Then sss1 = sss1 + ss1 + "Таблица 1. Мах допустимые относительные деформации в арматуре" + ss1 + ss1
            sss1 = sss1 + ss1 + ss1 + ss1 + ss1 + ss1 + "Рис.1 Расчетное сечение " + ss1 + ss1
        End If
3985:
        ' When smn = 0 the axial utilisation is hidden. Otherwise it is |N| over the axial
        ' capacity of N's sign, coloured like the other indicators.
        If smn = 0 Then
            Text8.Visible = False
        Else
            Text8.Visible = True
            If sm < 0 Then nc1 = Math.Abs(nc2)
            x1 = Math.Abs(sm) / nc1
            Text8.Text = "Коэффициент использования N: " + Format(x1, "0.0##")
            nkfn = x1
            If x1 <= 0.9 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If x1 > 0.9 And x1 <= 1 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            If x1 > 1 Then Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If
292:
        ' For a section without bars (Check2) under compression, principal stresses are checked on
        ' the b by h rectangle, with b and h in metres and stresses in t/m2.
        If Check2.Checked And sm > 0 Then
            xhh = dk1 / sm
            ybb = dk2 / sm
            If OptionCheckThree.CheckState = CheckState.Checked Then
                sss1 = sss1 & "Проверка по главным напряжениям" & vbCrLf
                sss1 = sss1 & "Эксцентриситет ex = Mx/N = " & Format(dk1, "0.0##") & "/" & Format(sm, "0") & " = " & Format(xhh * 1000, "0") & "мм" & vbCrLf
                sss1 = sss1 & "Эксцентриситет ey = My/N = " & Format(dk2, "0.0##") & "/" & Format(sm, "0") & " = " & Format(ybb * 1000, "0") & "мм" & vbCrLf
            End If
            ' With one moment zero, the check is skipped when the other eccentricity is under 0.9
            ' of half the matching side. Example: My = 5, N = 100 and h = 500 give ey = 0.05 m,
            ' below 0.225 m.
            If dk1 = 0 Or dk2 = 0 Then
                If dk1 = 0 And Math.Abs(ybb) < i3 / 1000 / 2 * 0.9 Then
                    If OptionCheckThree.CheckState = CheckState.Checked Then
                        sss1 = sss1 & "При ex = 0 и ey <= 0.9*h/2 проверка по главным напряжениям не требуется" & vbCrLf
                    End If
                    GoTo 436
                End If
                If dk2 = 0 And Math.Abs(xhh) < i11 / 1000 / 2 * 0.9 Then
                    If OptionCheckThree.CheckState = CheckState.Checked Then
                        sss1 = sss1 & "При ey = 0 и ex <= 0.9*b/2 проверка по главным напряжениям не требуется" & vbCrLf
                    End If
                    GoTo 436
                End If
            End If
            dk1 = Math.Abs(dk1)
            dk2 = Math.Abs(dk2)
            ' Gx combines N with My, Gy comes from Mx alone, and each shear stress is 1.5 Q / (b
            ' h). Example: N = 100, My = 5, b = 0.3 and h = 0.5 give Gx = 666.7 + 400 = 1066.7.
            xsg = sm / (i11 / 1000) / (i3 / 1000) + dk2 * (i3 / 1000) / 2 * 12 / (i11 / 1000) / (i3 / 1000) ^ 3
            ysg = dk1 * (i11 / 1000) / 2 * 12 / (i3 / 1000) / (i11 / 1000) ^ 3
            xt = 3 * Math.Abs(Val(TextBox1.Text)) / 2 / (i11 / 1000) / (i3 / 1000)
            yt = 3 * Math.Abs(Val(TextBox2.Text)) / 2 / (i11 / 1000) / (i3 / 1000)
            xyt = Math.Sqrt(xt ^ 2 + yt ^ 2)
            ' The principal compressive and tensile stresses come from Gx, Gy and the combined
            ' shear. A negative tensile value means there is no tension and is taken as 0.
            xgmc = (xsg + ysg) / 2 + Math.Sqrt(((xsg - ysg) / 2) ^ 2 + xyt ^ 2)
            xgmt = -(xsg + ysg) / 2 + Math.Sqrt(((xsg - ysg) / 2) ^ 2 + xyt ^ 2)
            If OptionCheckThree.CheckState = CheckState.Checked Then
                sss1 = sss1 & "Максимальное нормальное напряжение в плоскости действия Мy:" & vbCrLf
                sss1 = sss1 & "Gx = N/b/h+My*0.5*h*12/b/(h^3)" & vbCrLf
                sss1 = sss1 & "Gx = " & Format(sm, "0") & "/" & Format(i11 / 1000, "0.0##") & "/" & Format(i3 / 1000, "0.0##") & " + " & Format(dk2, "0.0##") & "*0.5*" & Format(i3 / 1000, "0.0##") & "*12/" & Format(i11 / 1000, "0.0##") & "/(" & Format(i3 / 1000, "0.0##") & "^3)" & vbCrLf
                sss1 = sss1 & "Gx = " & Format(xsg, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Максимальное нормальное напряжение (без учета N) в плоскости действия Мx:" & vbCrLf
                sss1 = sss1 & "Gy = Mx*0.5*b*12/h/(b^3)" & vbCrLf
                sss1 = sss1 & "Gy = " & Format(dk1, "0.0##") & "*0.5*" & Format(i11 / 1000, "0.0##") & "*12/" & Format(i3 / 1000, "0.0##") & "/(" & Format(i11 / 1000, "0.0##") & "^3)" & vbCrLf
                sss1 = sss1 & "Gy = " & Format(ysg, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Максимальное касательное напряжение от Qx:" & vbCrLf
                sss1 = sss1 & "Tx = 3*Qx/2/b/h = 3*" & TextBox1.Text & "/2/" & Format(i11 / 1000, "0.0##") & "/" & Format(i3 / 1000, "0.0##") & " = " & Format(xt, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Максимальное касательное напряжение от Qy:" & vbCrLf
                sss1 = sss1 & "Ty = 3*Qy/2/b/h = 3*" & TextBox2.Text & "/2/" & Format(i11 / 1000, "0.0##") & "/" & Format(i3 / 1000, "0.0##") & " = " & Format(yt, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Результирующее касательное напряжение:" & vbCrLf
                sss1 = sss1 & "T = корень(Tx^2+Ty^2) = корень(" & Format(xt, "0.0####") & "^2+" & Format(yt, "0.0####") & "^2) = " & Format(xyt, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Главное сжимающее напряжение:" & vbCrLf
                sss1 = sss1 & "Gmc = (Gx+Gy)/2+корень(((Gx-Gy)/2)^2+T^2)" & vbCrLf
                sss1 = sss1 & "Gmc = (" & Format(xsg, "0.0####") & "+" & Format(ysg, "0.0####") & ")/2+корень(((" & Format(xsg, "0.0#") & "-" & Format(ysg, "0.0####") & ")/2)^2+" & Format(xyt, "0.0#") & "^2) = " & Format(xgmc, "0.0####") & "т/м2" & vbCrLf
                sss1 = sss1 & "Главное растягивающее напряжение:" & vbCrLf
                sss1 = sss1 & "Gmt = -(Gx+Gy)/2+корень(((Gx-Gy)/2)^2+T^2)" & vbCrLf
                sss1 = sss1 & "Gmt = (" & Format(xsg, "0.0####") & "+" & Format(ysg, "0.0####") & ")/2-корень(((" & Format(xsg, "0.0#") & "-" & Format(ysg, "0.0####") & ")/2)^2+" & Format(xyt, "0.0#") & "^2) = " & Format(xgmt, "0.0####") & "т/м2" & vbCrLf
                If xgmt < 0 Then
                    xgmt = 0
                    sss1 = sss1 & "Gmt < 0, растяжения нет, принимаем Gmt = 0" & vbCrLf
                End If
                sss1 = sss1 & "Проверяем выполнение требований п.7.1.4:" & vbCrLf
                sss1 = sss1 & "Gmc/Rb+Gmt/Rbt <= 1" & vbCrLf
                sss1 = sss1 & Format(xgmc, "0.0#") & "/" & Format(rb, "0.0#") & "+" & Format(xgmt, "0.0#") & "/" & Format(rbt, "0.0#") & " <= 1" & vbCrLf
            End If
            If xgmt < 0 Then
                xgmt = 0
            End If
            ' The check value is Gmc / Rb + Gmt / Rbt, which must be at most 1 to pass. It is
            ' shown in TextBox3 with the usual colours.
            xsg = xgmc / rb + xgmt / rbt
            If xsg <= 1 Then
                If OptionCheckThree.CheckState = CheckState.Checked Then
                    sss1 = sss1 & Format(xsg, "0.0#") & " <= 1" & vbCrLf
                    sss1 = sss1 & "Условие выполняется - прочность сечения обеспечена" & vbCrLf & vbCrLf
                End If
            Else
                If OptionCheckThree.CheckState = CheckState.Checked Then
                    sss1 = sss1 & Format(xsg, "0.0#") & " <= 1" & vbCrLf
                    sss1 = sss1 & "Условие не выполняется " & vbCrLf
                    sss1 = sss1 & "Прочность не обеспечена!" & vbCrLf & vbCrLf
                End If
            End If
            TextBox3.Text = "Gmc/Rb + Gmt/Rbt = " & Format(xsg, "0.0##")
            If xsg <= 0.9 Then TextBox3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
            If xsg > 0.9 And xsg <= 1 Then TextBox3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
            If xsg > 1 Then TextBox3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)

            TextBox3.Visible = True
            GoTo l96
        End If
436:
        TextBox3.Visible = False
l96:
        ' The off-screen bitmaps reach the picture boxes only when CheckBox1 is checked.
        If CheckBox1.Checked Then
            PictureOne.Image = bmp1
            PictureTwo.Image = bmp2
            PictureThree.Image = bmp3
        End If
        ' Report formatting: the whole text is first set to black regular, then each bracketed
        ' span is made blue bold, with the scan continuing after its closing bracket. InStr is
        ' 1-based and SelectionStart 0-based, hence the - 1.
        If OptionCheckThree.CheckState = CheckState.Checked Then
            Form3.R1.Text = sss1
            Form3.R1.SelectionStart = 1
            Form3.R1.SelectionLength = Len(sss1)
            Form3.R1.SelectionColor = Color.Black
            Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, False)
            For ab = 1 To Len(Form3.R1.Text)
                aa = InStr(ab, Form3.R1.Text, "[", CompareMethod.Text)
                zz = InStr(aa + 1, Form3.R1.Text, "]", CompareMethod.Text)
                If aa = 0 Then Exit For
                Form3.R1.SelectionStart = aa - 1
                Form3.R1.SelectionLength = zz - aa + 1
                Form3.R1.SelectionColor = Color.Blue
                Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
                ab = zz
            Next ab

            ' Every occurrence of the failure line is made red bold, searching again from one
            ' character past each hit.
            For kk2 = 1 To 1
                istart = 1
                If kk2 = 1 Then aa1 = "Прочность не обеспечена!"
46:
                aa = InStr(istart, Form3.R1.Text, aa1, CompareMethod.Text)
                If aa > 0 Then
                    Form3.R1.SelectionStart = aa - 1
                    Form3.R1.SelectionLength = Len(aa1)
                    Form3.R1.SelectionColor = Color.Red
                    Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
                    istart = aa + 1
                    GoTo 46
                End If
            Next kk2

            ' The same scan makes these markers bold black.
            For kk2 = 1 To 2
                istart = 1
                If kk2 = 1 Then aa1 = "Прочность обеспечена."
                If kk2 = 2 Then aa1 = "Коэффициент использования K ="
466:
                aa = InStr(istart, Form3.R1.Text, aa1, CompareMethod.Text)
                If aa > 0 Then
                    Form3.R1.SelectionStart = aa - 1
                    Form3.R1.SelectionLength = Len(aa1)
                    Form3.R1.SelectionColor = Color.Black
                    Form3.R1.SelectionFont = VB6.FontChangeBold(Form3.R1.SelectionFont, True)
                    istart = aa + 1
                    GoTo 466
                End If
            Next kk2

            ' The pressed button chooses which shape picture file from sdir_ is used.
            aa2 = sdir_
            If _Toolbar1_Button1.Checked Then Image2.Image = Image.FromFile(sdir_ & "s1-1.gif")
            If _Toolbar1_Button2.Checked Then Image2.Image = Image.FromFile(sdir_ & "s2-1.gif")
            If _Toolbar1_Button3.Checked Then Image2.Image = Image.FromFile(sdir_ & "s3-1.gif")
            If _Toolbar1_Button4.Checked Then Image2.Image = Image.FromFile(sdir_ & "s4-1.gif")
            If _Toolbar1_Button5.Checked Then Image2.Image = Image.FromFile(sdir_ & "s5-1.gif")
            If _Toolbar1_Button6.Checked Then Image2.Image = Image.FromFile(sdir_ & "s6-1.gif")
            If _Toolbar1_Button7.Checked Then Image2.Image = Image.FromFile(sdir_ & "s7-1.gif")

            ' Pictures enter the report through the clipboard. The clipboard is cleared and the
            ' image put on it; SetImage is tried up to three more times while it still holds no
            ' image, with bufer called on the third retry. The paste message &H302 (WM_PASTE) to
            ' R1 then inserts the image at the caret. A clipboard error shows the message at 3993,
            ' and execution carries on with the next statement.
            On Error GoTo 3993
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(Image2.Image)
            k_bufer = 0
            While k_bufer < 3 And Not My.Computer.Clipboard.ContainsImage
                My.Computer.Clipboard.SetImage(Image2.Image)
                k_bufer = k_bufer + 1
                If k_bufer = 3 Then
                    bufer()
                End If
            End While

            ' The shape picture goes one character past the 8-character label Сечение:, that is,
            ' past the label and the character that follows it.
            ipos = InStr(1, Form3.R1.Text, "Сечение:", CompareMethod.Binary)
            If ipos > 0 Then
                Form3.R1.SelectionStart = ipos + 8
                Form3.R1.SelectionLength = 0
            End If
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
            ' shem$$$.jpg from sdir_ is pasted one character past the 9-character label Нагрузки:.
            Image2.Image = Image.FromFile(sdir_ & "shem$$$.jpg")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(Image2.Image)
            k_bufer = 0
            While k_bufer < 3 And Not My.Computer.Clipboard.ContainsImage
                My.Computer.Clipboard.SetImage(Image2.Image)
                k_bufer = k_bufer + 1
                If k_bufer = 3 Then
                    bufer()
                End If
            End While

            ipos = InStr(1, Form3.R1.Text, "Нагрузки:", CompareMethod.Binary)
            Form3.R1.SelectionStart = ipos + 9
            Form3.R1.SelectionLength = 0
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
            ' A snapshot of the bar grid goes two characters past the end of the 21-character text
            ' деформации в арматуре. It is pasted only when that caption exists, which needs bar
            ' rows.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(FlexGridOne.Picture)
            k_bufer = 0
            While k_bufer < 3 And Not My.Computer.Clipboard.ContainsImage
                My.Computer.Clipboard.SetImage(FlexGridOne.Picture)
                k_bufer = k_bufer + 1
                If k_bufer = 3 Then
                    bufer()
                End If
            End While

            ipos = InStr(1, Form3.R1.Text, "деформации в арматуре", CompareMethod.Binary)
            If ipos > 0 Then
                Form3.R1.SelectionStart = ipos + 23
                Form3.R1.SelectionLength = 0
                SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
            End If
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(PictureOne.Image)
            k_bufer = 0
            While k_bufer < 3 And Not My.Computer.Clipboard.ContainsImage
                My.Computer.Clipboard.SetImage(PictureOne.Image)
                k_bufer = k_bufer + 1
                If k_bufer = 3 Then
                    bufer()
                End If
            End While

            ' The section picture goes three characters before Рис.1 Расчетное, which is two
            ' characters before the caption's start, among the blank lines written ahead of it.
            ipos = InStr(1, Form3.R1.Text, "Рис.1 Расчетное", CompareMethod.Binary)
            If ipos > 0 Then
                Form3.R1.SelectionStart = ipos - 3
                Form3.R1.SelectionLength = 0
            End If
            SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)

            ' If the report holds the caption деформации в бетоне, the ym - 1 recorded elements
            ' are listed in Grid2. Each row holds the number, x and y from the centre (y upward),
            ' the area in mm2 and the strain with its colour, with alternate rows shaded grey.
            ' Every 50 rows (51 with the header) are pasted as one picture: the first after that
            ' caption, later ones after the next Продолжение following the previous paste.
            ipos = InStr(1, Form3.R1.Text, "деформации в бетоне", CompareMethod.Binary)
            If ipos > 0 Then
                Grid2.Rows = 1
                dd = 0
                k15 = 1
                nEnd = ym - 1
                sx1 = 1
                For kn = k15 To nEnd
                    Grid2.Rows = Grid2.Rows + 1
                    Grid2.Row = Grid2.Rows - 1
                    Grid2.Col = 0
                    Grid2.Text = kn
                    If dd = 1 Then Grid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

                    Grid2.Col = 1
                    Grid2.Text = Format(masdd3(1, kn) - i11 / 2, "0")
                    If dd = 1 Then Grid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                    Grid2.Col = 2
                    Grid2.Text = Format(i3 / 2 - masdd3(2, kn), "0")
                    If dd = 1 Then Grid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                    Grid2.Col = 3
                    Grid2.Text = Format(masdd3(3, kn), "0")
                    If dd = 1 Then Grid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                    Grid2.Col = 4
                    Grid2.Text = Format(masdd3(4, kn) / 10 ^ 8, "0.0#######")
                    Grid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(masdd3(5, kn))
                    If dd = 0 Then dd = 1 Else dd = 0
                    If Grid2.Rows = 51 Or kn = nEnd Then
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetImage(Grid2.Picture)
                        k_bufer = 0
                        While k_bufer < 3 And Not My.Computer.Clipboard.ContainsImage
                            My.Computer.Clipboard.SetImage(Grid2.Picture)
                            k_bufer = k_bufer + 1
                            If k_bufer = 3 Then
                                bufer()
                            End If
                        End While
                        If sx1 = 1 Then
                            ipos = InStr(sx1, Form3.R1.Text, "деформации в бетоне", CompareMethod.Binary)
                            Form3.R1.SelectionStart = ipos + 21
                            Form3.R1.SelectionLength = 0
                        End If
                        If sx1 <> 1 Then
                            ipos = InStr(sx1, Form3.R1.Text, "Продолжение", CompareMethod.Binary)
                            Form3.R1.SelectionStart = ipos + 13
                            Form3.R1.SelectionLength = 0
                        End If
                        SendMessage(Form3.R1.Handle.ToInt32, &H302, 0, 0)
                        sx1 = ipos + 1
                        Grid2.Rows = 1
                    End If
                Next kn
            End If
            ' Grid2 and the clipboard are emptied and the caret is put back at the start.
            Grid2.Rows = 1
            My.Computer.Clipboard.Clear()

            Form3.R1.SelectionStart = 0
            Form3.R1.SelectionLength = 0

            ' With i_obrovik = 0 the report is shown. With i_obrovik = 1 it is saved to a file under
            ' stempdir_, named according to iarm_sva, kcom and the sign of N.
            If i_obrovik = 0 Then Form3.Show()
            If i_obrovik = 1 Then
                On Error GoTo 334
                ' Old report files are deleted first. Errors there, such as a missing file, go to
                ' 334 and are passed over.
                If iarm_sva = 0 And Val(ResultBoxThree.Text) >= 0 And i_obrovik_otch >= 0 Then Kill(stempdir_ & "ndmax_sys$$$.rtf")
                If iarm_sva = 0 And Val(ResultBoxThree.Text) < 0 And i_obrovik_otch >= 0 Then Kill(stempdir_ & "ndmin_sys$$$.rtf")
                If iarm_sva = 1 And kcom = 1 Then Kill(stempdir_ & "ndmax_sv_sys$$$.rtf")
                If iarm_sva = 1 And kcom = 2 Then Kill(stempdir_ & "ndmin_sv_sys$$$.rtf")
                ' Each save has its own handler naming the file that failed. b_rezult_obrovik1 and
                ' b_rezult_obrovik2 are set only after their own save returns.
                On Error GoTo 335
                b_rezult_obrovik = True
                If iarm_sva = 1 And kcom = 1 Then Form3.R1.SaveFile(stempdir_ & "ndmax_sv_sys$$$.rtf")
                On Error GoTo 336
                If iarm_sva = 1 And kcom = 2 Then Form3.R1.SaveFile(stempdir_ & "ndmin_sv_sys$$$.rtf")
                On Error GoTo 337
                If iarm_sva = 0 And Val(ResultBoxThree.Text) < 0 And i_obrovik_otch >= 0 Then Form3.R1.SaveFile(stempdir_ & "ndmin_sys$$$.rtf") : b_rezult_obrovik2 = True
                On Error GoTo 338
                If iarm_sva = 0 And Val(ResultBoxThree.Text) >= 0 And i_obrovik_otch >= 0 Then Form3.R1.SaveFile(stempdir_ & "ndmax_sys$$$.rtf") : b_rezult_obrovik1 = True
                On Error GoTo 102
            End If
        End If
        Exit Sub
102:
        ' Any runtime error in the calculation ends the run here.
        MsgBox("Ошибка исполнения - проверьте корректность исходных данных.", MsgBoxStyle.Critical, "Расчет по НДМ")
        Exit Sub
3993:
        ' Resume Next continues after the clipboard call that failed, so the report is still
        ' finished.
        MsgBox("Ошибка доступа к буферу обмена.", MsgBoxStyle.Critical, "Ошибка")
        Resume Next
334:
        ' Failed deletions are ignored.
        Resume Next
335:
        MsgBox("Не могу сохранить файл отчета с расчетом ndmax_sv_sys$$$.rtf.", MsgBoxStyle.Critical, "Расчет по НДМ")
        Exit Sub
336:
        MsgBox("Не могу сохранить файл отчета с расчетом ndmin_sv_sys$$$.rtf.", MsgBoxStyle.Critical, "Расчет по НДМ")
        Exit Sub
337:
        MsgBox("Не могу сохранить файл отчета с расчетом ndmin_sys$$$.rtf.", MsgBoxStyle.Critical, "Расчет по НДМ")
        Exit Sub
338:
        MsgBox("Не могу сохранить файл отчета с расчетом ndmax_sys$$$.rtf.", MsgBoxStyle.Critical, "Расчет по НДМ")
    End Sub

    ' Called when the clipboard still holds no picture after SetImage was tried again k_bufer = 3
    ' times: the report goes on without that picture, so the clipboard is emptied (the paste that
    ' follows then puts nothing foreign into the report) and the user is told, as at 3993.
    Private Sub bufer()
        My.Computer.Clipboard.Clear()
        MsgBox("Ошибка доступа к буферу обмена.", MsgBoxStyle.Critical, "Ошибка")
    End Sub

    ' "Расчет": the check of the section as the form holds it.
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        CalculateNormalSection()
    End Sub

    ' The bars are typed into the grid: the cell clicked takes digits, the point and the minus (X and
    ' Y are from the centre), Backspace takes its last character back, and a comma gets balka's
    ' reminder (BALKA.19.vb Text1_KeyPress). Column 4 is the check's result. Typing into the blank
    ' last row makes it a bar, numbered and with Rs, Rsc and Es,ult as obrovik_sv writes them, and
    ' leaves a blank row below.
    Private Sub FlexGridOne_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlexGridOne.KeyPressEvent
        ' r and c are taken before any change, since NewBarRow moves the current cell.
        Dim KeyAscii As Short = eventArgs.keyAscii
        Dim r As Integer = FlexGridOne.Row
        Dim c As Integer = FlexGridOne.Col
        ' A comma is refused in every cell, the header row included, with the reminder.
        If KeyAscii = 44 Then
            MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
            Exit Sub
        End If
        ' The header row, the numbering column and the result column 4 take no typing.
        If r = 0 Or c = 0 Or c = 4 Then Exit Sub
        ' Backspace (8) removes the last character; an empty cell stays empty.
        If KeyAscii = 8 Then
            If FlexGridOne.Text <> "" Then FlexGridOne.Text = Strings.Left(FlexGridOne.Text, Len(FlexGridOne.Text) - 1)
            Exit Sub
        End If
        ' Only digits, the point (46) and the minus (45) are accepted; other keys are dropped.
        If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 46 And KeyAscii <> 45 Then Exit Sub
        ' Typing into the blank last row adds a new blank row below it and fills the typed row's
        ' number and material columns. The column is then restored and the cell cleared before the
        ' first character goes in.
        If r = FlexGridOne.Rows - 1 Then
            FlexGridOne.Rows = r + 2
            NewBarRow(r)
            FlexGridOne.Col = c
            FlexGridOne.Text = ""
        End If
        FlexGridOne.Text = FlexGridOne.Text & Chr(KeyAscii)
    End Sub

    ' Row r of the grid becomes a bar as obrovik_sv writes one: its number, balka's Rs and Rsc, and
    ' Es,ult 0.025. Its X, Y and d are the caller's.
    Friend Sub NewBarRow(ByVal r As Integer)
        FlexGridOne.Row = r
        FlexGridOne.Col = 0
        ' Str puts a leading space before a positive number.
        FlexGridOne.Text = Str(r)
        FlexGridOne.Col = 5
        ' Columns 5 and 6 become mss(5) and mss(6), each scaled by 10, when the section is
        ' checked.
        FlexGridOne.Text = VB6.Format(Val(balka.Combo2.Text), "0")
        FlexGridOne.Col = 6
        FlexGridOne.Text = VB6.Format(Val(balka.Combo3.Text), "0")
        FlexGridOne.Col = 7
        FlexGridOne.Text = "0.025"
    End Sub

    ' balka's handshake (obrovik_sv): balka writes "s1" or "s" here and waits until the text changes.
    ' The section is checked and K(N) and K(M) are written back; a failed check leaves -1 in nkfn or
    ' nkfm, so the text then holds the "-" that balka looks for.
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        ' The write-back at the end raises this event again; the text is then neither s nor s1, so
        ' that call returns at once.
        If Text10.Text <> "s" And Text10.Text <> "s1" Then Exit Sub
        ' Both are reset so that a run ending early at an input message writes back 0 0.
        nkfn = 0
        nkfm = 0
        CalculateNormalSection()
        ' Format "0.0##" turns a failure's -1 into -1.0.
        Text10.Text = Format(nkfn, "0.0##") & " " & Format(nkfm, "0.0##")
    End Sub

    ' The shape buttons work as one group: a click presses its button.
    Private Sub Toolbar1_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.Click, _Toolbar1_Button2.Click, _Toolbar1_Button3.Click, _Toolbar1_Button4.Click, _Toolbar1_Button5.Click, _Toolbar1_Button6.Click, _Toolbar1_Button7.Click
        ' Checked is set through late binding on the sender; the CheckedChanged handler does the
        ' rest.
        eventSender.Checked = True
    End Sub

    ' A pressed shape button (clicked, or set by balka) releases the others and enables the
    ' dimensions that CalculateNormalSection checks and reports for that shape (formb = its index).
    Private Sub Toolbar1_Button_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.CheckedChanged, _Toolbar1_Button2.CheckedChanged, _Toolbar1_Button3.CheckedChanged, _Toolbar1_Button4.CheckedChanged, _Toolbar1_Button5.CheckedChanged, _Toolbar1_Button6.CheckedChanged, _Toolbar1_Button7.CheckedChanged
        Dim formb As Integer
        ' Unpressing the other buttons raises this event for each of them; those calls end here.
        If Not eventSender.Checked Then Exit Sub
        ' The item's position in Toolbar1.Items is taken as the shape number, so the order of the
        ' items matters.
        formb = Toolbar1.Items.IndexOf(eventSender)
        For Each b As ToolStripItem In Toolbar1.Items
            If TypeOf b Is ToolStripButton And b IsNot eventSender Then CType(b, ToolStripButton).Checked = False
        Next b
        ' The enabled boxes are: h for shapes 1 to 5, b for 1 to 3, h1 for 2 and 3, h0, b1 and b0
        ' for 2 to 5, b2 for 3 to 5, D for 6 and 7, and d for 7. CalculateNormalSection's
        ' required-value checks and the report's dimension lines read a box only when it is
        ' enabled.
        ResultBoxOne.Enabled = formb <= 5
        ResultBoxTwo.Enabled = formb <= 3
        ResultBoxSix.Enabled = formb = 2 Or formb = 3
        _Text5_0.Enabled = formb >= 2 And formb <= 5
        _Text5_1.Enabled = formb >= 2 And formb <= 5
        _Text5_2.Enabled = formb >= 2 And formb <= 5
        _Text5_3.Enabled = formb >= 3 And formb <= 5
        _Text5_4.Enabled = formb >= 6
        _Text5_5.Enabled = formb = 7
    End Sub

    ' The window only hides, keeping the section, until balka writes "end" into Text7 at its own close.
    Private Sub MainForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Visible is set before the test, so the window hides in either case; only with end in
        ' Text7 is the close allowed to complete.
        Visible = False
        If Text7.Text <> "end" Then eventArgs.Cancel = True
    End Sub
End Class
End Namespace
