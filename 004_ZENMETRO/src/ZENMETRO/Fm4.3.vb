' Checks the slab-support and slab-size inputs, shows a blinking warning driven by Timer1 when a
' rule fails, and otherwise restores the normal note and image.
Option Strict Off
Option Explicit On

Namespace ZENMETRO
Partial Friend Class Fm4
    Inherits System.Windows.Forms.Form
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Counts how many of the four Button3 toggles are checked, and two or more means fewer than
    ''' three supported sides. For example, two checked toggles give i = 2, so the warning shows and
    ''' the sub exits.
    ''' </summary>
    Private Sub pro()
        Dim i As Short
        i = 0
        If __Tb1_0_Button3.Checked Then i = 1
        If __Tb1_1_Button3.Checked Then i = i + 1
        If __Tb1_2_Button3.Checked Then i = i + 1
        If __Tb1_3_Button3.Checked Then i = i + 1
        If i >= 2 Then
            Label9.Text = "Плита должна опираться как минимум по трем сторонам !"
            Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
            Image2.Visible = True
            Image1.Visible = False
            Timer2.Enabled = False
            Timer1.Enabled = True
            Exit Sub
        End If
        ' Val yields 0 for non-numeric text, so a blank Text3(6) with a positive Text3(8) also
        ' raises this warning.
        If Val(Text3(8).Text) > Val(Text3(6).Text) Then
            Label9.Text = "Размер плиты Lx должен быть не меньше размера Ly !"
            Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
            Image2.Visible = True
            Image1.Visible = False
            Timer2.Enabled = False
            Timer1.Enabled = True
            Exit Sub
        End If
        ' Skipped while Timer2 runs. Otherwise it stops the blinking and restores the normal
        ' colour, text and image.
        If Timer2.Enabled <> True Then
            Timer1.Enabled = False
            Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
            Label9.Text = "Моменты взяты из таблиц книги  Улицкого И.И. 'Железобетонные конструкции'"
            Image2.Visible = False
            Image1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Each tick swaps the label colour between the warning colour and the frame background, which
    ''' makes the warning blink; any other colour is left unchanged.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        If System.Drawing.ColorTranslator.ToOle(Label9.ForeColor) = &HC0 Then Label9.ForeColor = Frame6.BackColor : Exit Sub
        If System.Drawing.ColorTranslator.ToOle(Label9.ForeColor) = System.Drawing.ColorTranslator.ToOle(Frame6.BackColor) Then Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
    End Sub
End Class
End Namespace
