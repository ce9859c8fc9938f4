' Edits the slab settings that are stored on the main form balka. Fm4_Load copies slots 0–35 of
' balka.Text7 into this form's text boxes, toolbar buttons, check boxes and radio buttons, and
' Fm4_FormClosing writes them back, turning True/False into 1/0. Each time the form is shown, and
' on most control changes, pro, ris and ras are called in that order. Command1–3 check the load
' coefficients, put a mode "1", "2" or "3" into balka.TextBox38 and close. When balka.TextBox37
' holds "vvv", the form runs the same path with no user action.
Option Strict Off
Option Explicit On
Imports System.Convert
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True by Fm4_Load and never reset in this form. The check-box and Tb1 handlers exit
    ''' while it is False, so they call pro/ris/ras only from the moment Load has begun. That
    ''' includes the Checked assignments that Load itself makes.
    ''' </summary>
    Dim IsInitializing As Boolean

	Public WithEvents Ch2 As System.Windows.Forms.CheckBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Ch3 As System.Windows.Forms.CheckBox
	Public WithEvents Op2 As System.Windows.Forms.RadioButton
	Public WithEvents Op1 As System.Windows.Forms.RadioButton
	Public WithEvents Ch4 As System.Windows.Forms.CheckBox
	Public WithEvents Ch1 As System.Windows.Forms.CheckBox
    Friend WithEvents P1 As PictureBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents text3_13 As System.Windows.Forms.TextBox
    Friend WithEvents text3_18 As System.Windows.Forms.TextBox
    Friend WithEvents text3_17 As System.Windows.Forms.TextBox
    Friend WithEvents text3_16 As System.Windows.Forms.TextBox
    Friend WithEvents text3_15 As System.Windows.Forms.TextBox
    Friend WithEvents text3_14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Redraws only: ris is called without pro or ras.
    ''' </summary>
    Private Sub Ch1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch1.CheckStateChanged
        If Not IsInitializing Then
            Exit Sub
        End If
        ris()
    End Sub

    Private Sub Ch2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch2.CheckStateChanged
        If Not IsInitializing Then
            Exit Sub
        End If
        ' pro is called before ris and ras, the same order used in Fm4_Activated.
        pro()
        ris()
        ras()
    End Sub

    ''' <summary>
    ''' Every path that passes the checks writes "1" to balka.TextBox38 before Close. That non-empty
    ''' value makes Fm4_FormClosing cancel the close, so the form is hidden and not disposed.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim kk1w As Short
        Dim p As Double = 0
        ' A visible balka.kl blocks the calculation. The message says slab reinforcement is not
        ' available in demo mode.
        If balka.kl.Visible = True Then MsgBox("Расчет армирования плиты в деморежиме недоступен !", MsgBoxStyle.Information, "Расчет плиты") : Exit Sub
        ' Both long-term-part coefficients (slots 34 and 35) must be positive. Val of empty or
        ' non-numeric text is 0, so such text is rejected too.
        If Val(Text3(12).Text) <= 0 Or Val(Text3(11).Text) <= 0 Then
            MsgBox("Коэффициент длительной части должен быть больше 0 !", MsgBoxStyle.Exclamation, "Нагрузки")
            Exit Sub
        End If
        ' The question is asked only while the global Ierr is 0, and only if either reinforcement
        ' step on balka is nonzero. Ierr is set to 1 whatever the answer, so it is not asked
        ' again. Yes switches balka from www to qqq ("keep the bar step unchanged").
        If Ierr = 0 And (Val(balka.shp.Text) <> 0 Or Val(balka.shp1.Text) <> 0) Then
            kk1w = MsgBox("При расчете плиты рекомендуется включить настройку шаг арматуры неизменен. Включить настройку ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Расчет плиты")
            If kk1w = vbYes Then balka.www.Checked = False : balka.qqq.Checked = True
            Ierr = 1
        End If
        balka.TextBox38.Text = "1"
        ' Slot 8 below 1000 forces Op2. For example, "800" selects Op2, while "1200" leaves the
        ' radio buttons as they are.
        If Val(Text3(8).Text) < 1000 Then Op2.Checked = True
        Close()
    End Sub

    ''' <summary>
    ''' Same as Command1_Click, except that the mode is "2" and the Op2 test reads slot 6 instead of
    ''' slot 8.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim kk1w As Short
        Dim p As Double = 0
        If balka.kl.Visible = True Then MsgBox("Расчет армирования плиты в деморежиме недоступен !", MsgBoxStyle.Information, "Расчет плиты") : Exit Sub
        If Val(Text3(12).Text) <= 0 Or Val(Text3(11).Text) <= 0 Then
            MsgBox("Коэффициент длительной части должен быть больше 0 !", MsgBoxStyle.Exclamation, "Нагрузки")
            Exit Sub
        End If
        If Ierr = 0 And (Val(balka.shp.Text) <> 0 Or Val(balka.shp1.Text) <> 0) Then
            kk1w = MsgBox("При расчете плиты рекомендуется включить настройку шаг арматуры неизменен. Включить настройку ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Расчет плиты")
            If kk1w = vbYes Then balka.www.Checked = False : balka.qqq.Checked = True
            Ierr = 1
        End If
        balka.TextBox38.Text = "2"
        If Val(Text3(6).Text) < 1000 Then Op2.Checked = True
        Close()
    End Sub

    ''' <summary>
    ''' Mode "3" always selects Op2 and clears Ch3 before closing. Fm4_Activated sets the same mode
    ''' in the unattended "vvv" path.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim kk1w As Short
        If balka.kl.Visible = True Then MsgBox("Расчет армирования плиты в деморежиме недоступен !", MsgBoxStyle.Information, "Расчет плиты") : Exit Sub
        If Val(Text3(12).Text) <= 0 Or Val(Text3(11).Text) <= 0 Then
            MsgBox("Коэффициент длительной части должен быть больше 0 !", MsgBoxStyle.Exclamation, "Нагрузки")
            Exit Sub
        End If
        If Ierr = 0 And (Val(balka.shp.Text) <> 0 Or Val(balka.shp1.Text) <> 0) Then
            kk1w = MsgBox("При расчете плиты рекомендуется включить настройку шаг арматуры неизменен. Включить настройку ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Расчет плиты")
            If kk1w = vbYes Then balka.www.Checked = False : balka.qqq.Checked = True
            Ierr = 1
        End If
        balka.TextBox38.Text = "3"
        Op2.Checked = True
        Ch3.CheckState = System.Windows.Forms.CheckState.Unchecked
        Close()
    End Sub

    ''' <summary>
    ''' Copies the picture in P1 to the clipboard, replacing what was there.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetImage(Me.P1.Image)
    End Sub

    Private Sub Fm4_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated, MyBase.VisibleChanged
        ' Without a window manager (Xvfb) no Activated comes: each Show runs this through
        ' VisibleChanged, and hiding does not.
        If Not Me.Visible Then Exit Sub
        ' Marks that the form has been shown. Fm4_Load hides the form while this global is still
        ' 0.
        i_start_fm4 = 1
        ' In the "vvv" mode the form is hidden but still computes: pro, ris and ras run before it
        ' closes itself below.
        If balka.TextBox37.Text = "vvv" Then Me.Visible = False
        ' Shows balka's thickness h multiplied by 1000 with no decimals. For example, h = 0.2
        ' gives 200.
        Label12.Text = VB6.Format(Val(balka.Text1(0).Text) * 1000, "0")
        pro()
        ris()
        ' P1 is refreshed between ris and ras, so the picture is repainted before ras runs.
        P1.Refresh()
        ras()
        If balka.TextBox37.Text = "vvv" Then
            ' Changing "vvv" to "vvvv" keeps the next activation from closing again. Mode "3" and
            ' Close then go through Fm4_FormClosing, which writes the settings back.
            balka.TextBox37.Text = "vvvv"
            balka.TextBox38.Text = "3"
            Close()
        End If
    End Sub

    Private Sub Fm4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim w As String
        IsInitializing = True
        ' The form is loaded hidden until Fm4_Activated has once set i_start_fm4.
        If i_start_fm4 = 0 Then Me.Visible = False
        ' Slots 0–9 go to Text3(0–9). Slots 10–21 go to four Tb1 strips of three buttons each:
        ' slot = 10 + 3·strip + (item − 1). Slots 22–35 go to the other controls. Any nonzero
        ' numeric text means checked.
        For i = 0 To 35
            If i < 10 Then
                Text3(i).Text = balka.Text7(i).Text
            End If
            Select Case i
                Case 10
                    CType(Tb1(0).Items(1), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 11
                    CType(Tb1(0).Items(2), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 12
                    CType(Tb1(0).Items(3), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 13
                    CType(Tb1(1).Items(1), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 14
                    CType(Tb1(1).Items(2), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 15
                    CType(Tb1(1).Items(3), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 16
                    CType(Tb1(2).Items(1), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 17
                    CType(Tb1(2).Items(2), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 18
                    CType(Tb1(2).Items(3), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 19
                    CType(Tb1(3).Items(1), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 20
                    ' This slot is read with CBool rather than Val <> 0, so its text must be a
                    ' number or True/False.
                    CType(Tb1(3).Items(2), System.Windows.Forms.ToolStripButton).Checked = CBool(balka.Text7(i).Text)
                Case 21
                    CType(Tb1(3).Items(3), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                ' Slot 22 is written on closing from _Tbr1_Button1 but is not read back here.
                Case 22
                Case 23
                    CType(Tbr1.Items(4), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 24
                    CType(Tbr1.Items(5), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 25
                    CType(Tbr2.Items(1), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 26
                    CType(Tbr2.Items(2), System.Windows.Forms.ToolStripButton).Checked = Val(balka.Text7(i).Text) <> 0
                Case 27
                    w = balka.Text7(i).Text
                    Ch1.Checked = Val(balka.Text7(i).Text) <> 0
                Case 28
                    Ch2.Checked = Val(balka.Text7(i).Text) <> 0
                Case 29
                    Text3(10).Text = balka.Text7(i).Text
                Case 30
                    Op1.Checked = Val(balka.Text7(i).Text) <> 0
                Case 31
                    Op2.Checked = Val(balka.Text7(i).Text) <> 0
                Case 32
                    Ch3.Checked = Val(balka.Text7(i).Text) <> 0
                Case 33
                    Ch4.Checked = Val(balka.Text7(i).Text) <> 0
                Case 34
                    ' Slots 34 and 35 are read through their own controls _Text7_34/_Text7_35, not
                    ' through the Text7 array.
                    Text3(11).Text = balka._Text7_34.Text
                Case 35
                    Text3(12).Text = balka._Text7_35.Text
            End Select
        Next i
        Label12.Text = VB6.Format(Val(balka.Text1(0).Text) * 1000, "0")
    End Sub

    ''' <summary>
    ''' Writes every control back into the same slot that Fm4_Load read from. Booleans become
    ''' "True"/"False" text and CheckState becomes its number. Both are then normalised to "0"/"1".
    ''' </summary>
    Private Sub Fm4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Short
        Dim w As String
        For i = 0 To 35
            If i < 10 Then
                balka.Text7(i).Text = Text3(i).Text
            End If
            Select Case i
                Case 10
                    ' With Option Strict Off the Boolean is converted to text. A checked button
                    ' first gives "True", and the loop at the end turns it into "1".
                    balka.Text7(i).Text = __Tb1_0_Button1.Checked
                    w = __Tb1_0_Button1.Checked
                Case 11
                    balka.Text7(i).Text = __Tb1_0_Button2.Checked
                Case 12
                    balka.Text7(i).Text = __Tb1_0_Button3.Checked
                Case 13
                    balka.Text7(i).Text = __Tb1_1_Button1.Checked
                Case 14
                    balka.Text7(i).Text = __Tb1_1_Button2.Checked
                Case 15
                    balka.Text7(i).Text = __Tb1_1_Button3.Checked
                Case 16
                    balka.Text7(i).Text = __Tb1_2_Button1.Checked
                Case 17
                    balka.Text7(i).Text = __Tb1_2_Button2.Checked
                Case 18
                    balka.Text7(i).Text = __Tb1_2_Button3.Checked
                Case 19
                    balka.Text7(i).Text = __Tb1_3_Button1.Checked
                Case 20
                    balka.Text7(i).Text = __Tb1_3_Button2.Checked
                Case 21
                    balka.Text7(i).Text = __Tb1_3_Button3.Checked
                Case 22
                    balka.Text7(i).Text = _Tbr1_Button1.Checked
                Case 23
                    balka.Text7(i).Text = _Tbr1_Button4.Checked
                Case 24
                    balka.Text7(i).Text = _Tbr1_Button5.Checked
                Case 25
                    balka.Text7(i).Text = _Tbr2_Button1.Checked
                Case 26
                    balka.Text7(i).Text = _Tbr2_Button2.Checked
                Case 27
                    ' CheckState is written as its enum number: 0 unchecked, 1 checked, 2
                    ' indeterminate.
                    balka.Text7(i).Text = Ch1.CheckState
                Case 28
                    balka.Text7(i).Text = Ch2.CheckState
                Case 29
                    balka.Text7(i).Text = Text3(10).Text
                Case 30
                    balka.Text7(i).Text = Op1.Checked
                    w = Op1.Checked
                Case 31
                    balka.Text7(i).Text = Op2.Checked
                Case 32
                    balka.Text7(i).Text = Ch3.CheckState
                Case 33
                    balka.Text7(i).Text = Ch4.CheckState
                Case 34
                    balka._Text7_34.Text = Text3(11).Text
                    ' Slots 34 and 35 are normalised here because the loop below only covers slots
                    ' 0–33.
                    If LCase(balka._Text7_34.Text) = "false" Then balka._Text7_34.Text = "0"
                    If LCase(balka._Text7_34.Text) = "true" Then balka._Text7_34.Text = "1"
                Case 35
                    balka._Text7_35.Text = Text3(12).Text
                    If LCase(balka._Text7_35.Text) = "false" Then balka._Text7_35.Text = "0"
                    If LCase(balka._Text7_35.Text) = "true" Then balka._Text7_35.Text = "1"
            End Select
        Next i
        For i = 0 To 33
            If LCase(balka.Text7(i).Text) = "false" Then balka.Text7(i).Text = "0"
            If LCase(balka.Text7(i).Text) = "true" Then balka.Text7(i).Text = "1"
        Next i
        ' balka is re-enabled and shown before this form hides.
        balka.Enabled = True
        balka.Show()
        Me.Visible = False
        ' When a mode is pending in TextBox38, the close is cancelled. The instance then stays
        ' alive and hidden, with its settings already copied to balka. With an empty TextBox38 the
        ' form really closes.
        If balka.TextBox38.Text <> "" Then e.Cancel = True
    End Sub

    Private Sub Label12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label12.Click
        ' The message tells the user that slab thickness is set on the main form (parameter h).
        MsgBox("Толщину плиты можно задать на основной форме (параметр h).", MsgBoxStyle.Information, "Толщина плиты")
    End Sub

    Private Sub Tbr2_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Tbr2_Button1.Click, _Tbr2_Button2.Click
        Dim Button As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
        ' Choosing a Tbr2 load clears both triangular-load buttons of Tbr1, so only one of the
        ' load choices stays set.
        CType(Tbr1.Items(4), System.Windows.Forms.ToolStripButton).Checked = False
        CType(Tbr1.Items(5), System.Windows.Forms.ToolStripButton).Checked = False
        ' The Tbr buttons do not check themselves on a click: the clicked one is checked, the other cleared.
        _Tbr2_Button1.Checked = Button Is _Tbr2_Button1
        _Tbr2_Button2.Checked = Button Is _Tbr2_Button2
        Tbr1.Refresh()
        ' Only pro and ras run here; the picture is not redrawn with ris.
        pro()
        ras()
    End Sub

    Private Sub Tbr1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Tbr1_Button1.Click, _Tbr1_Button2.Click, _Tbr1_Button4.Click, _Tbr1_Button5.Click
        Dim Button As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
        ' Button1 (the uniform load) stays checked. Button4 and Button5 choose the side of the
        ' triangular load, one of them, and clear Tbr2's choice (slots 23–26).
        If Button Is _Tbr1_Button1 Or Button Is _Tbr1_Button2 Then Exit Sub
        _Tbr1_Button4.Checked = Button Is _Tbr1_Button4
        _Tbr1_Button5.Checked = Button Is _Tbr1_Button5
        _Tbr2_Button1.Checked = False
        _Tbr2_Button2.Checked = False
        Tbr1.Refresh()
        ' The recalculation runs in the order pro, ris, ras.
        pro()
        ris()
        ras()
    End Sub

    Private Sub Tb1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles __Tb1_0_Button1.Click, __Tb1_0_Button2.Click, __Tb1_0_Button3.Click, __Tb1_1_Button1.Click, __Tb1_1_Button2.Click, __Tb1_1_Button3.Click, __Tb1_2_Button1.Click, __Tb1_2_Button2.Click, __Tb1_2_Button3.Click, __Tb1_3_Button1.Click, __Tb1_3_Button2.Click, __Tb1_3_Button3.Click
        Dim Button As System.Windows.Forms.ToolStripButton = CType(eventSender, System.Windows.Forms.ToolStripButton)
        Dim i As Short
        ' An edge is hinged, fixed or free: of the three buttons of its strip only the clicked one
        ' stays checked, also when CheckOnClick has just cleared it (slots 10–21).
        For i = 1 To 3
            ' Loops over items 1–3 only. For example, clicking Button2 of strip 2 checks Items(2)
            ' and clears Items(1) and Items(3). The check marks are updated even when the
            ' IsInitializing test below exits early.
            CType(Button.Owner.Items(i), System.Windows.Forms.ToolStripButton).Checked = Button.Owner.Items(i) Is Button
        Next i
        If Not IsInitializing Then
            Exit Sub
        End If
        ' The same order as Ch2_CheckStateChanged: pro runs before ris and ras.
        pro()
        ris()
        ' P1 is repainted after ris and before ras, as in Fm4_Activated.
        P1.Refresh()
        ras()
    End Sub

End Class
End Namespace
