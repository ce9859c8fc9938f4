' Draws a scaled plan of a rectangular plate into a bitmap shown in P1, and checks the numeric
' inputs that drive it. ris reads the two plate sizes from Text3(6) and Text3(8) and fits a
' rectangle of the same proportions into the panel, less a 100 px margin. It then adds dimension
' lines with the entered values, optional support markers when Ch1 is checked, and a mark on each
' edge chosen by that edge's three toolbar buttons. Text3_TextChanged corrects and limits the
' typed values, then calls pro, ris and ras in that order when a size or one of indices 9–12
' changes. ris changes the shared pen1 as it draws, so each drawing section sets the pen
' properties it needs before use.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Form-level pen reused by every ris call. Its Width, Color and DashStyle are left as the last
	''' section set them, which is why ris resets them near its start.
	''' </summary>
	Dim pen1 As New Pen(Color.Black)

    ''' <summary>
    ''' Builds the whole picture in a new bitmap the size of P1's client area and assigns it to
    ''' P1.Image at the end. The edge groups appear to map as follows: __Tb1_0 is the left edge,
    ''' __Tb1_1 the top, __Tb1_2 the right and __Tb1_3 the bottom. Button1 moves that edge's
    ''' dimension extension line in by 10 px. Button2 draws hatching. Button3 draws no edge mark.
    ''' When neither Button2 nor Button3 is checked, a dashed inner line is drawn.
    ''' </summary>
    Private Sub ris()
        Dim MyBitmap As New Bitmap(P1.ClientRectangle.Width, P1.ClientRectangle.Height)
        Dim Draw As Graphics = Graphics.FromImage(MyBitmap)
        Dim myfont As New Font("Arial", 7)

        Dim i As Short
        Draw.Clear(Color.White)
        ' Val returns 0 for empty or non-numeric text. The two guards below replace 0 with 1 so
        ' the scale divisions cannot divide by zero.
        Dim In_h As Integer = Val(Text3(6).Text)
        Dim In_b As Integer
        Dim In_a As Integer = Val(Text3(8).Text)
        If In_h = 0 Then In_h = 1
        If In_a = 0 Then In_a = 1
        '-------------------------------------------------------

        pen1.Width = 2
        pen1.Color = Color.Black
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        ' Pixels per unit along each axis. The smaller factor sets the scale, so the drawn
        ' rectangle keeps the plate's proportions. Example: a 600×400 panel with sizes 1000 and
        ' 500 gives px=0.5 and py=0.6. The width wins, so In_b=500 and py1=300*0.5/0.6=250.
        Dim px As Double = (P1.ClientRectangle.Width - 100) / In_h
        Dim py As Double = (P1.ClientRectangle.Height - 100) / In_a
        Dim py1 As Integer
        If px <= py Then
            In_b = P1.ClientRectangle.Width - 100
            py1 = (P1.ClientRectangle.Height - 100) * px / py
        Else
            In_b = (P1.ClientRectangle.Width - 100) * py / px
            py1 = P1.ClientRectangle.Height - 100
        End If
        pen1.Width = 2
        ' Main outline, centred in the panel: In_b px wide and py1 px high.
        Draw.DrawRectangle(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2), CSng(P1.ClientRectangle.Height / 2 - py1 / 2), In_b, py1)
        pen1.Width = 1
        'Отрисовка размеров--------------------------------------------
        '   MXотм
        Dim x As Integer, y As Integer
        ' Start of the extension line under the left edge. It sits 10 px further right when the
        ' left edge's Button1 is checked, matching the shorter dimension line drawn below.
        If __Tb1_0_Button1.Checked = False Then
            x = P1.ClientRectangle.Width / 2 - In_b / 2
            y = P1.ClientRectangle.Height / 2 + py1 / 2 + 5
        Else
            x = P1.ClientRectangle.Width / 2 - In_b / 2 + 10
            y = P1.ClientRectangle.Height / 2 + py1 / 2 + 5
        End If
        ' A 30 px extension line downward, then a short slanted tick drawn as a chain of segments.
        ' After the tick, x ends 5 px left of the extension line and y ends 25 px below its start
        ' (see the two assignments that follow). The horizontal dimension line starts there.
        Draw.DrawLine(pen1, x, y, x, y + 30) 'вертикальная линия
        Draw.DrawLine(pen1, x, y + 30, x, (y + 30) - 5) 'вертикальная линия
        Draw.DrawLine(pen1, x, (y + 30) - 5, x - 5, (y + 30) - 5 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, x - 5, (y + 30) - 5 + 5, (x - 5) + 10, (y + 30) - 5 + 5 - 10) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (x - 5) + 10, (y + 30) - 5 + 5 - 10, (x - 5) + 10 - 5, (y + 30) - 5 + 5 - 10 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (x - 5) + 10 - 5, (y + 30) - 5 + 5 - 10 + 5, (x - 5) + 10 - 5 - 5, (y + 30) - 5 + 5 - 10 + 5)
        x = (x - 5) + 10 - 5 - 5
        y = (y + 30) - 5 + 5 - 10 + 5
        'Линии размеров-------------------------------------------------------
        If __Tb1_0_Button1.Checked = False And __Tb1_2_Button1.Checked = False Then
            ' Dimension-line length depends on both side buttons, so the right extension line
            ' lands on the proper edge. With neither checked, the line is In_b+10 long and the
            ' right extension falls at the left start plus In_b. With both checked, it is In_b−10
            ' long. With only one checked, it is In_b long.
            Draw.DrawLine(pen1, x, y, x + In_b + 10, y) 'горизонтальная линия 
            x = x + In_b + 10
        End If
        If (__Tb1_0_Button1.Checked = True And __Tb1_2_Button1.Checked = True) Then
            Draw.DrawLine(pen1, x, y, x + In_b - 10, y) 'горизонтальная линия 
            x = x + In_b - 10
        End If
        If __Tb1_0_Button1.Checked = False And __Tb1_2_Button1.Checked = True Then
            Draw.DrawLine(pen1, x, y, x + In_b, y) 'горизонтальная линия 
            x = x + In_b
        End If
        If __Tb1_0_Button1.Checked = True And __Tb1_2_Button1.Checked = False Then
            Draw.DrawLine(pen1, x, y, x + In_b, y) 'горизонтальная линия 
            x = x + In_b
        End If
        ' Mirrors the left end: a tick, then a 30 px extension line back up at 5 px left of the
        ' current x.
        Draw.DrawLine(pen1, x, y, x - 5, y) 'горизонтальная линия 
        Draw.DrawLine(pen1, x - 5, y, x - 5 - 5, y + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (x - 5 - 5), y + 5, (x - 5 - 5) + 10, y + 5 - 10) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((x - 5 - 5) + 10), y + 5 - 10, ((x - 5 - 5) + 10) - 5, y + 5 - 10 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((x - 5 - 5) + 10) - 5, y + 5 - 10 + 5, ((x - 5 - 5) + 10) - 5, y + 5 - 10 + 5 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((x - 5 - 5) + 10) - 5, y + 5 - 10 + 5 + 5, ((x - 5 - 5) + 10) - 5, y + 5 - 10 + 5 + 5 - 30) 'наклонная линия стрелки
        ' The width value is printed as entered, not in pixels, just below the rectangle near the
        ' centre.
        Draw.DrawString(Val(Text3(6).Text), myfont, System.Drawing.Brushes.Black, P1.ClientRectangle.Width / 2 - 20, P1.ClientRectangle.Height / 2 + py1 / 2 + 10)
        '2. MYotm
        If __Tb1_3_Button1.Checked = False Then
            ' Start of the vertical dimension on the right side. It sits 10 px higher when the
            ' bottom edge's Button1 is checked.
            x = P1.ClientRectangle.Width / 2 + In_b / 2 + 5
            y = P1.ClientRectangle.Height / 2 + py1 / 2
        Else
            x = P1.ClientRectangle.Width / 2 + In_b / 2 + 5
            y = P1.ClientRectangle.Height / 2 + py1 / 2 - 10
        End If
        Draw.DrawLine(pen1, x, y, x + 30, y) 'горизонтальная линия 
        Draw.DrawLine(pen1, x + 30, y, (x + 30) - 5, y) 'горизонтальная линия
        Draw.DrawLine(pen1, (x + 30) - 5, y, ((x + 30) - 5) + 5, y + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((x + 30) - 5) + 5, y + 5, (((x + 30) - 5) + 5) - 10, y + 5 - 10) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (((x + 30) - 5) + 5) - 10, y + 5 - 10, (((x + 30) - 5) + 5) - 10 + 5, y + 5 - 10 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (((x + 30) - 5) + 5) - 10 + 5, y + 5 - 10 + 5, (((x + 30) - 5) + 5) - 10 + 5, y + 5 - 10 + 5 + 5) 'наклонная линия стрелки
        ' After the 30 px horizontal extension line and its tick, x sits 25 px right of the start
        ' and y 5 px lower. The vertical dimension line rises from there.
        x = ((x + 30) - 5) + 5 - 10 + 5
        y = y + 5 - 10 + 5 + 5
        ' Same length rule as the horizontal dimension, using the top (__Tb1_1) and bottom
        ' (__Tb1_3) Button1 states: py1+10, py1−10 or py1.
        If __Tb1_1_Button1.Checked = False And __Tb1_3_Button1.Checked = False Then
            Draw.DrawLine(pen1, x, y, x, y - py1 - 10) 'вертикальная линия 
            y = y - py1 - 10
        End If
        If __Tb1_1_Button1.Checked = True And __Tb1_3_Button1.Checked = True Then
            Draw.DrawLine(pen1, x, y, x, y - py1 + 10) 'вертикальная линия 
            y = y - py1 + 10
        End If
        If __Tb1_1_Button1.Checked = False And __Tb1_3_Button1.Checked = True Then
            Draw.DrawLine(pen1, x, y, x, y - py1) 'вертикальная линия 
            y = y - py1
        End If
        If __Tb1_1_Button1.Checked = True And __Tb1_3_Button1.Checked = False Then
            Draw.DrawLine(pen1, x, y, x, y - py1) 'вертикальная линия 
            y = y - py1
        End If
        ' Top tick and a 30 px extension line back toward the rectangle.
        Draw.DrawLine(pen1, x, y, x, y + 5)
        Draw.DrawLine(pen1, x, y + 5, x + 5, (y + 5) + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, x + 5, (y + 5) + 5, (x + 5) - 10, ((y + 5) + 5) - 10) 'наклонная линия стрелки
        Draw.DrawLine(pen1, (x + 5) - 10, ((y + 5) + 5) - 10, ((x + 5) - 10) + 5, ((y + 5) + 5) - 10 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((x + 5) - 10) + 5, ((y + 5) + 5) - 10 + 5, ((((x + 5) - 10) + 5) + 5), ((y + 5) + 5) - 10 + 5) 'наклонная линия стрелки
        Draw.DrawLine(pen1, ((((x + 5) - 10) + 5) + 5), ((y + 5) + 5) - 10 + 5, ((((x + 5) - 10) + 5) + 5) - 30, ((y + 5) + 5) - 10 + 5)
        ' The height value is printed to the right of the rectangle at mid-height.
        Draw.DrawString(Val(Text3(8).Text), myfont, System.Drawing.Brushes.Black, P1.ClientRectangle.Width / 2 + In_b / 2 + 35, P1.ClientRectangle.Height / 2 - 10)

        Dim reckt2 As Rectangle
        Dim reckt1 As Rectangle
        '---------------------------------------------------------------
        If Ch1.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Support and centre markers are drawn only while Ch1 is checked. Each edge with
            ' Button2 checked gets a short 20 px bar across its midpoint and a label.
            P1.ForeColor = Color.Blue
            pen1.Color = Color.Blue
            pen1.Width = 1
            ' Left edge: a horizontal bar centred on the left side at mid-height.
            If __Tb1_0_Button2.Checked Then
                'MXоп1-----------------------------------------------------------
                pen1.Width = 2
                Draw.DrawLine(pen1, CSng((P1.ClientRectangle.Width / 2 - In_b / 2) - 10), CSng(P1.ClientRectangle.Height / 2), CSng(((P1.ClientRectangle.Width / 2 - In_b / 2) - 10) + 20), CSng(P1.ClientRectangle.Height / 2)) 'горизонтальная линия 
                Draw.DrawString("MXоп1", myfont, System.Drawing.Brushes.Blue, CInt((P1.ClientRectangle.Width / 2 - In_b / 2) - 10 + 20), CInt(P1.ClientRectangle.Height / 2))
            End If
            If __Tb1_2_Button2.Checked Then
                'MXоп2
                pen1.Width = 2
                Draw.DrawLine(pen1, CSng((P1.ClientRectangle.Width / 2 + In_b / 2) - 10), CSng(P1.ClientRectangle.Height / 2), CSng(((P1.ClientRectangle.Width / 2 + In_b / 2) - 10) + 20), CSng(P1.ClientRectangle.Height / 2)) 'горизонтальная линия 
                x = ((P1.ClientRectangle.Width / 2 + In_b / 2) - 10) + 20
                y = P1.ClientRectangle.Height / 2
                Draw.DrawString("MXоп2", myfont, System.Drawing.Brushes.Blue, (x - 50), y + 3)
            End If
            pen1.Width = 1
            ' Top and bottom edges get a vertical bar at the horizontal centre instead.
            If __Tb1_1_Button2.Checked Then
                'MYоп1-----------------------------------------------------------
                pen1.Width = 2
                Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2), CSng((P1.ClientRectangle.Height / 2 - py1 / 2) - 10), CSng(P1.ClientRectangle.Width / 2), CSng(((P1.ClientRectangle.Height / 2 - py1 / 2) - 10) + 20)) 'вертикальная линия 
                Draw.DrawString("MYоп1", myfont, System.Drawing.Brushes.Blue, CInt(P1.ClientRectangle.Width / 2), CInt((P1.ClientRectangle.Height / 2 - py1 / 2) - 10) + 20)
            End If
            'MYоп2-----------------------------------------------------------------------------
            pen1.Color = Color.Blue
            pen1.Width = 1
            If __Tb1_3_Button2.Checked Then
                pen1.Width = 2
                Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2), CSng((P1.ClientRectangle.Height / 2 + py1 / 2) - 10), CSng(P1.ClientRectangle.Width / 2), CSng(((P1.ClientRectangle.Height / 2 + py1 / 2) - 10) + 20)) 'вертикальная линия 
                Draw.DrawString("MYоп2", myfont, System.Drawing.Brushes.Blue, CInt(P1.ClientRectangle.Width / 2), CInt(P1.ClientRectangle.Height / 2 + py1 / 2 - 100) + 75)
            End If
            '----------------------------------------------------------------------------------------------------------------
            pen1.Color = ColorTranslator.FromOle(32768)
            ' A 20 px cross at the centre of the rectangle, labelled with both axis names.
            pen1.Width = 2
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - 10), CSng(P1.ClientRectangle.Height / 2), CSng(P1.ClientRectangle.Width / 2 + 10), CSng(P1.ClientRectangle.Height / 2)) 'горизонтальная линия 
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2), CSng(P1.ClientRectangle.Height / 2 - 10), CSng(P1.ClientRectangle.Width / 2), CSng(P1.ClientRectangle.Height / 2 + 10)) 'вертикальная линия 
            Draw.DrawString("MYпр", myfont, System.Drawing.Brushes.Green, CInt(P1.ClientRectangle.Width / 2) - 5, CInt(P1.ClientRectangle.Height / 2 + 20))
            Draw.DrawString("MXпр", myfont, System.Drawing.Brushes.Green, CInt(P1.ClientRectangle.Width / 2) + 10, CInt(P1.ClientRectangle.Height / 2) - 15)
        End If
        ' Back to a thin black pen for the edge marks. Each of the four edge blocks below jumps
        ' past the others' code with GoTo labels. Button3 checked skips the edge. Button2 checked
        ' draws hatching. Otherwise a dashed line is drawn inset 10 px.
        pen1.Width = 1
        pen1.Color = Color.Black
        'MXотм----------------------------------------------------------
        If __Tb1_0_Button3.Checked = True Then GoTo Label2
        ' Button3 takes priority over Button2 because it is tested first.
        If __Tb1_0_Button2.Checked = True Then GoTo Label1
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20))
        If __Tb1_1_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20), CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20 - 10))
        If __Tb1_3_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 + 10))
        GoTo Label2
Label1:
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        ' Slanted hatch ticks every 10 px from the bottom corner up the left edge. For py1=250
        ' that is 26 ticks, i = 0..250.
        For i = 0 To py1 Step 10
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - i), CSng((P1.ClientRectangle.Width / 2 - In_b / 2) - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - i + 10))
        Next i
Label2:
        'MXотп----------------------------------------------------------
        If __Tb1_2_Button3.Checked = True Then GoTo Label4
        If __Tb1_2_Button2.Checked = True Then GoTo Label3
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20))
        If __Tb1_1_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20), CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng((P1.ClientRectangle.Height / 2 + py1 / 2 - 10 - py1 + 20) - 10))
        If __Tb1_3_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng(P1.ClientRectangle.Width / 2 + In_b / 2 - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10 + 10))
        GoTo Label4
Label3:
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        For i = 0 To py1 Step 10
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 + In_b / 2), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - i), CSng(P1.ClientRectangle.Width / 2 + In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - i - 10))
        Next i
        '------------------------------------------------------------------
Label4:
        'MYотм----------------------------------------------------------
        If __Tb1_1_Button3.Checked = True Then GoTo Label6
        ' Top edge: the dashed line runs 10 px below the top, from left+10 to right−10, with
        ' corner extensions governed by the left and right Button1 states.
        If __Tb1_1_Button2.Checked = True Then GoTo Label5
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10), CSng(((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10))
        If __Tb1_2_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10), CSng((((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20) + 10), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10))
        If __Tb1_0_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10), CSng((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) - 10), CSng(P1.ClientRectangle.Height / 2 - py1 / 2 + 10))
        GoTo Label6
Label5:
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        ' Hatching along the top runs across the width, so the loop bound is In_b, not py1.
        For i = 0 To In_b Step 10
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + i), CSng(P1.ClientRectangle.Height / 2 - py1 / 2), CSng((P1.ClientRectangle.Width / 2 - In_b / 2 + i) + 10), CSng((P1.ClientRectangle.Height / 2 - py1 / 2) - 10))
        Next i
Label6:
        'MYотп----------------------------------------------------------
        If __Tb1_3_Button3.Checked = True Then GoTo Label8
        ' Bottom edge: same as the top, 10 px above the bottom edge, with ticks slanting downward.
        If __Tb1_3_Button2.Checked = True Then GoTo Label7
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng(((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10))
        If __Tb1_2_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng((((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) + In_b) - 20) + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10))
        If __Tb1_0_Button1.Checked = False Then Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10), CSng((P1.ClientRectangle.Width / 2 - In_b / 2 + 10) - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 - 10))
        GoTo Label8
Label7:
        pen1.DashStyle = Drawing2D.DashStyle.Solid
        For i = 0 To In_b Step 10
            Draw.DrawLine(pen1, CSng(P1.ClientRectangle.Width / 2 - In_b / 2 + i), CSng(P1.ClientRectangle.Height / 2 + py1 / 2), CSng((P1.ClientRectangle.Width / 2 - In_b / 2 + i) - 10), CSng(P1.ClientRectangle.Height / 2 + py1 / 2 + 10))
        Next i
Label8:
        ' The Graphics and font are released once drawing is done. The bitmap itself is kept,
        ' because P1 displays it.
        Draw.Dispose()
        myfont.Dispose()
        P1.Image = MyBitmap
    End Sub
	
    ''' <summary>
    ''' Validates and normalises a Text3 entry, then redraws and recalculates when the entry affects
    ''' the plan.
    ''' </summary>
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        ' The rest of the handler runs only while IsInitializing is True.
        If IsInitializing = False Then Exit Sub
        Dim k As Short
        ' Text3 is a control array. The index picks which field changed, and the rules below are
        ' keyed to it.
        Dim Index As Short = Text3.GetIndex(eventSender)

        ' Fields 11 and 12 are capped at 1. A larger value triggers a warning and is reset to "1".
        If (Index = 11 Or Index = 12) Then
            If Val(Text3(Index).Text) > 1 Then
                MsgBox("Коэффициент длительной части не должен быть больше 1.0 !", 48 + 0, "Нагрузки")
                Text3(Index).Text = "1"
            End If
        End If
        ' Fields 9–18: the first comma is replaced by a dot, because Val only reads a dot as a
        ' decimal point. Example: "2,5" has k=2 and becomes "2" & "." & "5" = "2.5". Writing Text
        ' raises TextChanged again. On that pass no comma is found, so nothing more is rewritten.
        If Index >= 9 And Index <= 18 Then
            ss = Text3(Index).Text
            k = InStr(1, ss, ",")
            If k > 0 Then
                ss = Strings.Left(ss, k - 1) & "." & Strings.Right(ss, Len(ss) - k)
                Text3(Index).Text = ss
            End If
        End If
        ' Both sizes are capped at 1000000 whichever field changed.
        If Val(Text3(6).Text) > 1000000.0# Then Text3(6).Text = "1000000"
        If Val(Text3(8).Text) > 1000000.0# Then Text3(8).Text = "1000000"
        ' While balka.kl is visible, editing either size caps it at 3000 with a message.
        If (Index = 6 Or Index = 8) And balka.kl.Visible = True Then
            If Val(Text3(6).Text) > 3000.0# Then
                Text3(6).Text = "3000"
                MsgBox("В демо-режиме размер плиты не более 3000мм.", 48 + 0, "Сообщение")
            End If
            If Val(Text3(8).Text) > 3000.0# Then
                Text3(8).Text = "3000"
                MsgBox("В демо-режиме размер плиты не более 3000мм.", 48 + 0, "Сообщение")
            End If
        End If

        ' The follow-up calls run only when i_start_fm4 is 1 and both sizes are positive. The
        ' picture is not redrawn for a zero or empty size, and other field indices never trigger a
        ' redraw here.
        If i_start_fm4 = 1 And Val(Text3(6).Text) > 0.0# And Val(Text3(8).Text) > 0.0# Then
            If Index = 6 Or Index = 8 Or Index = 9 Or Index = 10 Or Index = 11 Or Index = 12 Then
                pro()
                ris()
                ras()
            End If
        End If
    End Sub

End Class
End Namespace
