' Holds calculation routines of a Windows Forms window for a reinforced concrete section. They
' read numeric inputs from text boxes and menu items with Val and exchange results through
' form-level variables set elsewhere. Text5 always receives output, and Form3.R1 receives a
' step-by-step protocol only when kot is 1. Whether a message box appears, or only text is logged,
' depends on Command() being empty, ivn being 0 and kpod.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' enn also calls the click handlers of Command5 and Command6 directly with a new EventArgs, so
    ''' they serve as recalculation routines.
    ''' </summary>
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    ''' <summary>
    ''' Items of this array carry numbers in their Text: nemetal parses hthy(2) as the divisor of
    ''' qrb and hthy(4) as a coefficient in the formula for X.
    ''' </summary>
    Public WithEvents hthy As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray

    ''' <summary>
    ''' Bilinear interpolation in inyst1 for the table index i1_trans. qtpr selects a band of width
    ''' 100, which gives columns j/100 and j/100+1. qzslr selects rows i and i+1 from the
    ''' breakpoints in column 11. The result overwrites i1_trans itself, and i1_trans is unchanged
    ''' when nothing matches.
    ''' </summary>
    Private Sub sub_3939()
        ' When isluch is neither 1 nor 2, qzslr keeps its previous value.
        If isluch = 1 Then qzslr = Val(Text1(20).Text) * 10
        If isluch = 2 Then qzslr = i_tpr
        Dim j As Integer
        For j = 0 To 1000 Step 100
            If qtpr >= j And qtpr < j + 100 Then
                Dim i As Integer
                For i = 1 To 5
                    If qzslr >= inyst1(i1_trans, i, 11) And qzslr < inyst1(i1_trans, i + 1, 11) Then
                        Dim j_1 As Integer
                        Dim j_2 As Integer
                        j_1 = inyst1(i1_trans, i, j / 100)
                        j_2 = inyst1(i1_trans, i + 1, j / 100)
                        ' These are Integer variables, so each interpolated value is rounded
                        ' before the next step.
                        j_1 = j_1 + (j_2 - j_1) * (qzslr - inyst1(i1_trans, i, 11)) / (inyst1(i1_trans, i + 1, 11) - inyst1(i1_trans, i, 11))
                        Dim j_2_2 As Integer
                        Dim j_2_3 As Integer
                        j_2_2 = inyst1(i1_trans, i, j / 100 + 1)
                        j_2_3 = inyst1(i1_trans, i + 1, j / 100 + 1)
                        j_2_2 = j_2_2 + (j_2_3 - j_2_2) * (qzslr - inyst1(i1_trans, i, 11)) / (inyst1(i1_trans, i + 1, 11) - inyst1(i1_trans, i, 11))
                        ' Example: qtpr = 250 gives j = 200, so columns 2 and 3 are used. If they
                        ' interpolate to 10 and 20, the weight (250 - 200) / 100 = 0.5 gives
                        ' i1_trans = 15.
                        i1_trans = j_1 + (j_2_2 - j_1) * (qtpr - j) / 100
                        ' Leaves both loops at the first match, so later rows cannot overwrite the
                        ' result.
                        GoTo 1
                    End If
                Next i
            End If
        Next j
1:
    End Sub

    ''' <summary>
    ''' Runs only when ktra is 1 and qrx/qh0 exceeds qsr. It sets qrx3 to the positive root of X^2 +
    ''' mf*af2*h0*X - mf*af2*c*h0^2 = 0, with c read from hthy(4). In all other cases qrx3 is left
    ''' unchanged.
    ''' </summary>
    Private Sub nemetal()

        If ktra = 1 And qrx / qh0 > qsr Then
            Dim ab As Double
            Dim Esiref As Double
            Dim mf As Double

            ab = qrb / Val(hthy(2).Text)
            Esiref = les / ab
            mf = qfaf / qb / qh0
            ' Example: mf = 0.01, af2 = 10, h0 = 50 and c = 0.5 give sqrt(2.5^2 + 125) - 2.5 ≈
            ' 8.96.
            qrx3 = Sqrt((0.5 * mf * Esiref * qh0) ^ 2 + mf * Esiref * Val(hthy(4).Text) * qh0 ^ 2) - 0.5 * mf * Esiref * qh0
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Eb2 = Rb/" & VB6.Format(Val(hthy(2).Text), "0.0000") & " = " & VB6.Format(ab, "0") & "кг/см2" & s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "af2 = Es/Eb2 = " & VB6.Format(Esiref, "0.000##") & s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "mf = As/b/h0 = " & VB6.Format(mf, "0.000##") & s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "При X/h0>Er проверку прочности выполняем по формуле 8.4, подставив в формулу значение Х, вычисленное по формуле (Л.6):" & s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Х = корень((0.5*mf*af2*h0*h0)^2+mf*af2*" & VB6.Format(Val(hthy(4).Text), "0.0000") & "*h0*h0)-0.5*mf*af2*h0" & s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны сечения для расчета Mult, Х = " & VB6.Format(qrx3, "0.0####") & "см" & s13
            Text5.Text = Text5.Text & "Высота сжатой зоны сечения для расчета Mult, Х = " & VB6.Format(qrx3, "0.0####") & "см" & s13
        End If

    End Sub

    ''' <summary>
    ''' In interactive runs, unless kpod is 1, this shows a message box and clears kta, and the
    ''' advice given depends on ktra. In batch runs it writes a shorter text to Text5 and, when kot
    ''' is 1, to Form3.R1.
    ''' </summary>
    Private Sub nemetal1()

        If ktra = 0 Then
            If kpod <> 1 And Command() = "" And ivn = 0 Then
                MsgBox("Предельная работа сечения - Ам >= Ar, требуется сжатая арматура. Необходима установка сжатой арматуры или увеличение размеров сечения или класса бетона", MsgBoxStyle.Critical, "Неудовлетворительный результат  " & ssoob)
                kta = 0
            End If
            If kot = 1 And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Предельная работа сечения - Aм >= Ar, требуется сжатая арматура. Необходима установка сжатой арматуры или увеличение размеров сечения или класса бетона !" & s13
        Else
            If kpod <> 1 And Command() = "" And ivn = 0 Then
                MsgBox("Предельная работа сечения - Ам >= Ar, требуется сжатая арматура. Необходимо увеличение размеров сечения или класса бетона", MsgBoxStyle.Critical, "Неудовлетворительный результат  " & ssoob)
                kta = 0
            End If
            If kot = 1 And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Предельная работа сечения - Aм >= Ar, требуется сжатая арматура. Необходимо увеличение размеров сечения или класса бетона !" & s13
        End If
        If kot = 1 And (Command() <> "" Or ivn = 1) Then Form3.R1.Text = Form3.R1.Text & "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" & s13
        If Command() <> "" Or ivn = 1 Then Text5.Text = Text5.Text & "Предельная работа сечения - Aм >= Ar, необходимо увеличение размеров сечения или класса бетона !" & s13
    End Sub

    Private Sub enn()
        ' Applies only when qrkp and qrkn are both positive, qrkv is still 0, dfr is checked and
        ' Text1(20) equals Text1(25).
        If qrkp > 0 And qrkn > 0 And qrkv = 0 And dfr.Checked = True And Val(Text1(20).Text) = Val(Text1(25).Text) Then
            If kot = 1 And Command() = "" And ivn = 0 Then Form3.R1.Text = Form3.R1.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
            If Command() = "" And ivn = 0 Then Text5.Text = Text5.Text & "Сжатую арматуру устанавливаем конструктивно - для поперечного армирования" & vbCrLf & vbCrLf
            If ktr = 1 Or krs = 0 Then
                Command5_Click(Command5, New System.EventArgs())
            Else
                Command3_Click(Command3, New System.EventArgs())
            End If
            Text3.Text = "Конструктивно для крепления хомутов"
            qrx = 0
            ' qrkv takes the smaller of qrkp and qrkn, or qrkn on a tie, and the diameter 1.2 is
            ' capped at qrdn. krzv is set only when qrkp is the smaller one.
            If qrkp >= qrkn Then
                qrkv = qrkn
                qrdv = 1.2
                qrshv1 = qrshn1
                If qrdv > qrdn Then qrdv = qrdn
            Else
                qrkv = qrkp
                qrdv = 1.2
                qrshv1 = qrshn1
                If qrdv > qrdn Then qrdv = qrdn
                krzv = 1
            End If
            ' An unchecked toolbar button resets qrkv to 0 after the button handler above has
            ' already run.
            If _Toolbar4_Button1.Checked = False Then qrkv = 0
        End If
        If ktr = 0 Then Text5.Text = Text5.Text & vbCrLf & vbCrLf & "Заданные нагрузки :" & vbCrLf
        If ktr = 0 Then Text5.Text = Text5.Text & "Собственный вес (т/м) - " & VB6.Format(q1 / 1000, "0.000")
        ' In this one-line If/Else, the Else branch adds only a line break, and only when ktr is 0
        ' and usv is checked.
        If ktr = 0 And usv.Checked = False Then Text5.Text = Text5.Text & "(не учитывается)" & vbCrLf Else If ktr = 0 Then Text5.Text = Text5.Text & vbCrLf
        If ktr = 0 Then Text5.Text = Text5.Text & "Дополнительная (т/м) - " & VB6.Format(q5 / 1000, "0.000") & vbCrLf
        ' Turns off any active error handler for the rest of the routine.
        On Error GoTo 0
        ' Re-runs the handler of the tab named in scaption so that its display reflects the values
        ' set above.
        If scaption = "Армирование (нижняя)" Then Command3_Click(Command3, New System.EventArgs())
        If scaption = "Армирование (верхняя)" Then Command5_Click(Command5, New System.EventArgs())
        If scaption = "Армирование (поперечка)" Then Command6_Click(Command6, New System.EventArgs())
        Dim qrdv1 As Double
        qrdv1 = qrdv
        If qrdv1 < qrdn Then qrdv1 = qrdn
        ' Example: Text1(0) = 0.5 with 4 and 4 in Text1(20) and Text1(25) gives (0.5 - 0.08) * 100
        ' = 42. This fails only when twice the larger diameter qrdv1 is more than 42.
        If (Val(Text1(0).Text) - (Val(Text1(20).Text) + Val(Text1(25).Text)) / 100) * 100 < qrdv1 * 2 Then
            If kpod <> 1 Then MsgBox("При заданной высоте сечения и значениях а и а' расстояние по вертикали в свету между стержнями меньше большего диаметра", MsgBoxStyle.Critical, "Продольное армирование")
            If kpod = 1 Then Text5.BackColor = Color.Red
        Else
            ' ris is called only when the clearance check passes and kpod is 0 or nnn is checked.
            If kpod = 0 Or (kpod <> 0 And nnn.Checked = True) Then Call ris()
        End If
    End Sub
End Class
End Namespace
