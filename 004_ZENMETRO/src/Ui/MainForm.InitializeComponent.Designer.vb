Namespace Ui
Partial Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        _borderPen = New Pen(Color.Black)
    End Sub
    ' The designer's layout of this form was lost with its resources: the controls are laid out
    ' plainly, each in the frame its declaration group names, with the captions the code reads or
    ' implies; a control that no code touches and nothing describes is hidden. Toolbar1 item 0 is
    ' the separator, so balka's Items(1) is the rectangle and Items(6) the circle.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button4 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button5 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button6 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button7 = New System.Windows.Forms.ToolStripButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.ResultBoxOne = New System.Windows.Forms.TextBox
        Me.ResultBoxTwo = New System.Windows.Forms.TextBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me.ResultBoxSix = New System.Windows.Forms.TextBox
        Me._Text5_0 = New System.Windows.Forms.TextBox
        Me._Text5_1 = New System.Windows.Forms.TextBox
        Me._Text5_2 = New System.Windows.Forms.TextBox
        Me._Text5_3 = New System.Windows.Forms.TextBox
        Me._Text5_4 = New System.Windows.Forms.TextBox
        Me._Text5_5 = New System.Windows.Forms.TextBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ResultBoxThree = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ResultBoxFour = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.FlexGridOne = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.PictureOne = New System.Windows.Forms.PictureBox
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.Grid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.ProgressBarOne = New System.Windows.Forms.ProgressBar
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.PictureTwo = New System.Windows.Forms.PictureBox
        Me.PictureThree = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.OptionCheckThree = New System.Windows.Forms.CheckBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.OperationOptionOneA = New System.Windows.Forms.RadioButton
        Me.OperationOptionOneB = New System.Windows.Forms.RadioButton
        Me.CaptionFour = New System.Windows.Forms.Label
        Me.CaptionFive = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me._Label6_0 = New System.Windows.Forms.Label
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._Label6_2 = New System.Windows.Forms.Label
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.ResultBoxFive = New System.Windows.Forms.TextBox
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Op1Options = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Text5 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = False
        Me.Timer1.Interval = 100
        '
        'Frame1: the section shape, buttons 1-7 give formb 1-7
        '
        Me.Frame1.Controls.Add(Me.Toolbar1)
        Me.Frame1.Location = New System.Drawing.Point(6, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(866, 50)
        Me.Frame1.Text = "Форма сечения"
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar1.ImageList = Me.ImageList1
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3, Me._Toolbar1_Button4, Me._Toolbar1_Button5, Me._Toolbar1_Button6, Me._Toolbar1_Button7})
        Me.Toolbar1.Location = New System.Drawing.Point(6, 18)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(852, 26)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Visible = False
        Me._Toolbar1_Button1.Checked = True
        Me._Toolbar1_Button1.Name = "_Toolbar1_Button1"
        Me._Toolbar1_Button1.Text = "Прямоугольное"
        Me._Toolbar1_Button1.ToolTipText = "Прямоугольное сечение"
        Me._Toolbar1_Button2.Name = "_Toolbar1_Button2"
        Me._Toolbar1_Button2.Text = "Коробчатое"
        Me._Toolbar1_Button2.ToolTipText = "Коробчатое сечение"
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Text = "Двутавровое"
        Me._Toolbar1_Button3.ToolTipText = "Двутавровое сечение"
        Me._Toolbar1_Button4.Name = "_Toolbar1_Button4"
        Me._Toolbar1_Button4.Text = "Тавровое"
        Me._Toolbar1_Button4.ToolTipText = "Тавровое сечение (полка сверху)"
        Me._Toolbar1_Button5.Name = "_Toolbar1_Button5"
        Me._Toolbar1_Button5.Text = "Тавровое (полка снизу)"
        Me._Toolbar1_Button5.ToolTipText = "Тавровое сечение (полка снизу)"
        Me._Toolbar1_Button6.Name = "_Toolbar1_Button6"
        Me._Toolbar1_Button6.Text = "Круглое"
        Me._Toolbar1_Button6.ToolTipText = "Круглое сечение"
        Me._Toolbar1_Button7.Name = "_Toolbar1_Button7"
        Me._Toolbar1_Button7.Text = "Кольцевое"
        Me._Toolbar1_Button7.ToolTipText = "Кольцевое сечение"
        '
        'Frame2, with Frame3 (h, b): the dimensions; only those of the rectangle are enabled at first
        '
        Me.Frame2.Controls.Add(Me.Frame3)
        Me.Frame2.Controls.Add(Me._Label1_0)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me._Label1_1)
        Me.Frame2.Controls.Add(Me.ResultBoxSix)
        Me.Frame2.Controls.Add(Me._Label1_2)
        Me.Frame2.Controls.Add(Me._Text5_0)
        Me.Frame2.Controls.Add(Me._Label1_3)
        Me.Frame2.Controls.Add(Me._Text5_1)
        Me.Frame2.Controls.Add(Me._Label1_4)
        Me.Frame2.Controls.Add(Me._Text5_2)
        Me.Frame2.Controls.Add(Me._Label1_5)
        Me.Frame2.Controls.Add(Me._Text5_3)
        Me.Frame2.Controls.Add(Me._Label1_6)
        Me.Frame2.Controls.Add(Me._Text5_4)
        Me.Frame2.Controls.Add(Me._Label1_7)
        Me.Frame2.Controls.Add(Me._Text5_5)
        Me.Frame2.Location = New System.Drawing.Point(6, 58)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(300, 258)
        Me.Frame2.Text = "Размеры сечения, мм"
        Me.Frame3.Controls.Add(Me.ResultBoxOne)
        Me.Frame3.Controls.Add(Me.ResultBoxTwo)
        Me.Frame3.Controls.Add(Me.Image1)
        Me.Frame3.Location = New System.Drawing.Point(54, 14)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(238, 66)
        Me.ResultBoxOne.Location = New System.Drawing.Point(8, 14)
        Me.ResultBoxOne.Name = "ResultBoxOne"
        Me.ResultBoxOne.Size = New System.Drawing.Size(80, 20)
        Me.ResultBoxTwo.Location = New System.Drawing.Point(8, 40)
        Me.ResultBoxTwo.Name = "ResultBoxTwo"
        Me.ResultBoxTwo.Size = New System.Drawing.Size(80, 20)
        Me.Image1.Location = New System.Drawing.Point(120, 12)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(110, 48)
        Me._Label1_0.Location = New System.Drawing.Point(8, 31)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.Size = New System.Drawing.Size(44, 16)
        Me._Label1_0.Text = "h ="
        Me.Label2.Location = New System.Drawing.Point(8, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.Text = "b ="
        Me._Label1_1.Location = New System.Drawing.Point(8, 91)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.Size = New System.Drawing.Size(44, 16)
        Me._Label1_1.Text = "h1 ="
        Me.ResultBoxSix.Enabled = False
        Me.ResultBoxSix.Location = New System.Drawing.Point(62, 88)
        Me.ResultBoxSix.Name = "ResultBoxSix"
        Me.ResultBoxSix.Size = New System.Drawing.Size(80, 20)
        Me._Label1_2.Location = New System.Drawing.Point(8, 115)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.Size = New System.Drawing.Size(44, 16)
        Me._Label1_2.Text = "h0 ="
        Me._Text5_0.Enabled = False
        Me._Text5_0.Location = New System.Drawing.Point(62, 112)
        Me._Text5_0.Name = "_Text5_0"
        Me._Text5_0.Size = New System.Drawing.Size(80, 20)
        Me._Label1_3.Location = New System.Drawing.Point(8, 139)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.Size = New System.Drawing.Size(44, 16)
        Me._Label1_3.Text = "b1 ="
        Me._Text5_1.Enabled = False
        Me._Text5_1.Location = New System.Drawing.Point(62, 136)
        Me._Text5_1.Name = "_Text5_1"
        Me._Text5_1.Size = New System.Drawing.Size(80, 20)
        Me._Label1_4.Location = New System.Drawing.Point(8, 163)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.Size = New System.Drawing.Size(44, 16)
        Me._Label1_4.Text = "b0 ="
        Me._Text5_2.Enabled = False
        Me._Text5_2.Location = New System.Drawing.Point(62, 160)
        Me._Text5_2.Name = "_Text5_2"
        Me._Text5_2.Size = New System.Drawing.Size(80, 20)
        Me._Label1_5.Location = New System.Drawing.Point(8, 187)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.Size = New System.Drawing.Size(44, 16)
        Me._Label1_5.Text = "b2 ="
        Me._Text5_3.Enabled = False
        Me._Text5_3.Location = New System.Drawing.Point(62, 184)
        Me._Text5_3.Name = "_Text5_3"
        Me._Text5_3.Size = New System.Drawing.Size(80, 20)
        Me._Label1_6.Location = New System.Drawing.Point(8, 211)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.Size = New System.Drawing.Size(44, 16)
        Me._Label1_6.Text = "D ="
        Me._Text5_4.Enabled = False
        Me._Text5_4.Location = New System.Drawing.Point(62, 208)
        Me._Text5_4.Name = "_Text5_4"
        Me._Text5_4.Size = New System.Drawing.Size(80, 20)
        Me._Label1_7.Location = New System.Drawing.Point(8, 235)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.Size = New System.Drawing.Size(44, 16)
        Me._Label1_7.Text = "d ="
        Me._Text5_5.Enabled = False
        Me._Text5_5.Location = New System.Drawing.Point(62, 232)
        Me._Text5_5.Name = "_Text5_5"
        Me._Text5_5.Size = New System.Drawing.Size(80, 20)
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
        Me.Label1.SetIndex(Me._Label1_4, CType(4, Short))
        Me.Label1.SetIndex(Me._Label1_5, CType(5, Short))
        Me.Label1.SetIndex(Me._Label1_6, CType(6, Short))
        Me.Label1.SetIndex(Me._Label1_7, CType(7, Short))
        Me.Text5.SetIndex(Me._Text5_0, CType(0, Short))
        Me.Text5.SetIndex(Me._Text5_1, CType(1, Short))
        Me.Text5.SetIndex(Me._Text5_2, CType(2, Short))
        Me.Text5.SetIndex(Me._Text5_3, CType(3, Short))
        Me.Text5.SetIndex(Me._Text5_4, CType(4, Short))
        Me.Text5.SetIndex(Me._Text5_5, CType(5, Short))
        '
        'Frame4: the forces, in the units of the report (т, тм)
        '
        Me.Frame4.Controls.Add(Me._Label3_0)
        Me.Frame4.Controls.Add(Me.ResultBoxThree)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.Controls.Add(Me.Text1)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Text2)
        Me.Frame4.Controls.Add(Me.Image3)
        Me.Frame4.Location = New System.Drawing.Point(6, 320)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(300, 96)
        Me.Frame4.Text = "Усилия"
        Me._Label3_0.Location = New System.Drawing.Point(8, 21)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.Size = New System.Drawing.Size(64, 16)
        Me._Label3_0.Text = "N, т ="
        Me.ResultBoxThree.Location = New System.Drawing.Point(76, 18)
        Me.ResultBoxThree.Name = "ResultBoxThree"
        Me.ResultBoxThree.Size = New System.Drawing.Size(80, 20)
        Me.ResultBoxThree.Text = "0"
        Me.Label4.Location = New System.Drawing.Point(8, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Mx, тм ="
        Me.Text1.Location = New System.Drawing.Point(76, 42)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(80, 20)
        Me.Text1.Text = "0"
        Me.Label7.Location = New System.Drawing.Point(8, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.Text = "My, тм ="
        Me.Text2.Location = New System.Drawing.Point(76, 66)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(80, 20)
        Me.Text2.Text = "0"
        Me.Image3.Location = New System.Drawing.Point(170, 16)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(120, 72)
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        '
        'Frame8: element size (0 = chosen), neutral-axis angle (0 = searched), concrete-only check
        '
        Me.Frame8.Controls.Add(Me.Label5)
        Me.Frame8.Controls.Add(Me.ResultBoxFour)
        Me.Frame8.Controls.Add(Me.Label18)
        Me.Frame8.Controls.Add(Me.Text4)
        Me.Frame8.Controls.Add(Me.Check2)
        Me.Frame8.Controls.Add(Me.Label26)
        Me.Frame8.Controls.Add(Me.TextBox1)
        Me.Frame8.Controls.Add(Me.Label27)
        Me.Frame8.Controls.Add(Me.TextBox2)
        Me.Frame8.Controls.Add(Me.TextBox3)
        Me.Frame8.Controls.Add(Me.CheckBox1)
        Me.Frame8.Controls.Add(Me.Label20)
        Me.Frame8.Controls.Add(Me.Command1)
        Me.Frame8.Location = New System.Drawing.Point(6, 420)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(300, 234)
        Me.Frame8.Text = "Параметры расчета"
        Me.Label5.Location = New System.Drawing.Point(8, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(196, 16)
        Me.Label5.Text = "Размер КЭ, мм (0 - авто)"
        Me.ResultBoxFour.Location = New System.Drawing.Point(210, 18)
        Me.ResultBoxFour.Name = "ResultBoxFour"
        Me.ResultBoxFour.Size = New System.Drawing.Size(80, 20)
        Me.ResultBoxFour.Text = "0"
        Me.Label18.Location = New System.Drawing.Point(8, 45)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(196, 16)
        Me.Label18.Text = "Угол наклона S, град (0 - подбор)"
        Me.Text4.Location = New System.Drawing.Point(210, 42)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(80, 20)
        Me.Text4.Text = "0"
        Me.Check2.Location = New System.Drawing.Point(8, 66)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(284, 32)
        Me.Check2.Text = "Бетонное сечение (проверка по главным напряжениям)"
        Me.Label26.Location = New System.Drawing.Point(8, 105)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 16)
        Me.Label26.Text = "Qx, т ="
        Me.ToolTip1.SetToolTip(Me.Label26, "Qx в плоскости действия Mx")
        Me.TextBox1.Location = New System.Drawing.Point(60, 102)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.Text = "0"
        Me.Label27.Location = New System.Drawing.Point(152, 105)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(50, 16)
        Me.Label27.Text = "Qy, т ="
        Me.ToolTip1.SetToolTip(Me.Label27, "Qy в плоскости действия My")
        Me.TextBox2.Location = New System.Drawing.Point(210, 102)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.Text = "0"
        Me.TextBox3.Location = New System.Drawing.Point(8, 128)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(282, 20)
        Me.TextBox3.Visible = False
        Me.CheckBox1.Checked = True
        Me.CheckBox1.Location = New System.Drawing.Point(8, 152)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(284, 20)
        Me.CheckBox1.Text = "Рисовать эпюру деформаций"
        Me.Label20.Location = New System.Drawing.Point(8, 184)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 16)
        Me.Label20.Text = "КЭ:"
        Me.Command1.Location = New System.Drawing.Point(190, 198)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(100, 26)
        Me.Command1.Text = "Расчет"
        '
        'Frame6: the bars, one grid row each (x, y from the section centre, diameter, strain, Rs, Rsc,
        'Es,ult); the last row is left empty; Text10 is balka's handshake box
        '
        Me.Frame6.Controls.Add(Me.FlexGridOne)
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Controls.Add(Me.Command3)
        Me.Frame6.Controls.Add(Me.Command4)
        Me.Frame6.Controls.Add(Me.Label19)
        Me.Frame6.Controls.Add(Me.Label21)
        Me.Frame6.Controls.Add(Me.Label22)
        Me.Frame6.Controls.Add(Me.Label23)
        Me.Frame6.Controls.Add(Me.Label24)
        Me.Frame6.Controls.Add(Me.Text10)
        Me.Frame6.Location = New System.Drawing.Point(312, 58)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(560, 252)
        Me.Frame6.Text = "Арматура"
        Me.FlexGridOne.Location = New System.Drawing.Point(8, 18)
        Me.FlexGridOne.Name = "FlexGridOne"
        Me.FlexGridOne.Size = New System.Drawing.Size(544, 164)
        Me.FlexGridOne.Cols = 8
        Me.FlexGridOne.Rows = 2
        Me.FlexGridOne.Row = 0
        Me.FlexGridOne.Col = 0
        Me.FlexGridOne.Text = "N"
        Me.FlexGridOne.Col = 1
        Me.FlexGridOne.Text = "X, мм"
        Me.FlexGridOne.Col = 2
        Me.FlexGridOne.Text = "Y, мм"
        Me.FlexGridOne.Col = 3
        Me.FlexGridOne.Text = "Ø, мм"
        Me.FlexGridOne.Col = 4
        Me.FlexGridOne.Text = "Деформ."
        Me.FlexGridOne.Col = 5
        Me.FlexGridOne.Text = "Rs"
        Me.FlexGridOne.Col = 6
        Me.FlexGridOne.Text = "Rsc"
        Me.FlexGridOne.Col = 7
        Me.FlexGridOne.Text = "Es,ult"
        Me.FlexGridOne.Row = 1
        Me.FlexGridOne.Col = 1
        Me.Command2.Location = New System.Drawing.Point(8, 188)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(100, 24)
        Me.Command2.Visible = False
        Me.Command3.Location = New System.Drawing.Point(114, 188)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(100, 24)
        Me.Command3.Visible = False
        Me.Command4.Location = New System.Drawing.Point(220, 188)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(100, 24)
        Me.Command4.Visible = False
        Me.Label19.Location = New System.Drawing.Point(8, 222)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 16)
        Me.Label19.Visible = False
        Me.Label21.Location = New System.Drawing.Point(114, 222)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 16)
        Me.Label21.Visible = False
        Me.Label22.Location = New System.Drawing.Point(220, 222)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 16)
        Me.Label22.Visible = False
        Me.Label23.Location = New System.Drawing.Point(326, 222)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 16)
        Me.Label23.Visible = False
        Me.Label24.Location = New System.Drawing.Point(432, 222)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 16)
        Me.Label24.Visible = False
        Me.Text10.Location = New System.Drawing.Point(432, 188)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(100, 20)
        Me.Text10.Visible = False
        '
        'Frame5: the strain picture
        '
        Me.Frame5.Controls.Add(Me.PictureOne)
        Me.Frame5.Location = New System.Drawing.Point(312, 314)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(350, 360)
        Me.Frame5.Text = "Эпюра деформаций"
        Me.PictureOne.BackColor = System.Drawing.Color.White
        Me.PictureOne.Location = New System.Drawing.Point(10, 20)
        Me.PictureOne.Name = "PictureOne"
        Me.PictureOne.Size = New System.Drawing.Size(330, 330)
        '
        'Frame10: Grid2, the concrete strain table that the report pastes ("деформации в бетоне")
        '
        Me.Frame10.Controls.Add(Me.Grid2)
        Me.Frame10.Location = New System.Drawing.Point(668, 314)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(204, 360)
        Me.Frame10.Text = "Деформации в бетоне"
        Me.Grid2.Location = New System.Drawing.Point(8, 20)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.Size = New System.Drawing.Size(188, 330)
        Me.Grid2.Cols = 5
        Me.Grid2.Rows = 1
        Me.Grid2.Row = 0
        Me.Grid2.Col = 0
        Me.Grid2.Text = "N"
        Me.Grid2.Col = 1
        Me.Grid2.Text = "X, мм"
        Me.Grid2.Col = 2
        Me.Grid2.Text = "Y, мм"
        Me.Grid2.Col = 3
        Me.Grid2.Text = "A, мм2"
        Me.Grid2.Col = 4
        Me.Grid2.Text = "Деформ."
        '
        'Frame9: K(M), K(N) and the capacities
        '
        Me.Frame9.Controls.Add(Me.Text6)
        Me.Frame9.Controls.Add(Me.Text8)
        Me.Frame9.Controls.Add(Me.ProgressBarOne)
        Me.Frame9.Controls.Add(Me.Label17)
        Me.Frame9.Controls.Add(Me.Label14)
        Me.Frame9.Controls.Add(Me.Label15)
        Me.Frame9.Location = New System.Drawing.Point(878, 4)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(292, 172)
        Me.Frame9.Text = "Результаты"
        Me.Text6.Location = New System.Drawing.Point(8, 18)
        Me.Text6.Name = "Text6"
        Me.Text6.ReadOnly = True
        Me.Text6.Size = New System.Drawing.Size(276, 20)
        Me.Text8.Location = New System.Drawing.Point(8, 42)
        Me.Text8.Name = "Text8"
        Me.Text8.ReadOnly = True
        Me.Text8.Size = New System.Drawing.Size(276, 20)
        Me.ProgressBarOne.Location = New System.Drawing.Point(8, 66)
        Me.ProgressBarOne.Name = "ProgressBarOne"
        Me.ProgressBarOne.Size = New System.Drawing.Size(276, 14)
        Me.ProgressBarOne.Visible = False
        Me.Label17.Location = New System.Drawing.Point(8, 86)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(276, 16)
        Me.Label14.Location = New System.Drawing.Point(8, 108)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(276, 16)
        Me.Label15.Location = New System.Drawing.Point(8, 130)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(276, 16)
        '
        'Frame7: the colour scales of the picture, compression 0.0035 (red) to 0 (yellow) and
        'tension -0.025 (green) to 0 (yellow)
        '
        Me.Frame7.Controls.Add(Me.PictureTwo)
        Me.Frame7.Controls.Add(Me.Label8)
        Me.Frame7.Controls.Add(Me.Label9)
        Me.Frame7.Controls.Add(Me.Label12)
        Me.Frame7.Controls.Add(Me.PictureThree)
        Me.Frame7.Controls.Add(Me.Label10)
        Me.Frame7.Controls.Add(Me.Label11)
        Me.Frame7.Controls.Add(Me.Label13)
        Me.Frame7.Location = New System.Drawing.Point(878, 180)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(292, 100)
        Me.Frame7.Text = "Шкала деформаций"
        Me.PictureTwo.Location = New System.Drawing.Point(8, 18)
        Me.PictureTwo.Name = "PictureTwo"
        Me.PictureTwo.Size = New System.Drawing.Size(276, 14)
        Me.Label8.Location = New System.Drawing.Point(8, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 14)
        Me.Label8.Text = "0.0035"
        Me.Label9.Location = New System.Drawing.Point(116, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 14)
        Me.Label9.Text = "0.00175"
        Me.Label12.Location = New System.Drawing.Point(254, 34)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 14)
        Me.Label12.Text = "0"
        Me.PictureThree.Location = New System.Drawing.Point(8, 58)
        Me.PictureThree.Name = "PictureThree"
        Me.PictureThree.Size = New System.Drawing.Size(276, 14)
        Me.Label10.Location = New System.Drawing.Point(8, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 14)
        Me.Label10.Text = "-0.025"
        Me.Label11.Location = New System.Drawing.Point(116, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 14)
        Me.Label11.Text = "-0.0125"
        Me.Label13.Location = New System.Drawing.Point(254, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 14)
        Me.Label13.Text = "0"
        '
        'Frame11: report and concrete options, the intermediate captions; Text7 ("end" from balka)
        'and Image2 (the pictures the report pastes) stay hidden
        '
        Me.Frame11.Controls.Add(Me.OptionCheckThree)
        Me.Frame11.Controls.Add(Me.Check1)
        Me.Frame11.Controls.Add(Me.OperationOptionOneA)
        Me.Frame11.Controls.Add(Me.OperationOptionOneB)
        Me.Frame11.Controls.Add(Me.CaptionFour)
        Me.Frame11.Controls.Add(Me.CaptionFive)
        Me.Frame11.Controls.Add(Me.Label16)
        Me.Frame11.Controls.Add(Me._Label6_0)
        Me.Frame11.Controls.Add(Me._Label6_1)
        Me.Frame11.Controls.Add(Me._Label6_2)
        Me.Frame11.Controls.Add(Me.Text9)
        Me.Frame11.Controls.Add(Me.Text3)
        Me.Frame11.Controls.Add(Me.Combo2)
        Me.Frame11.Controls.Add(Me.ResultBoxFive)
        Me.Frame11.Controls.Add(Me.Image2)
        Me.Frame11.Controls.Add(Me.Text7)
        Me.Frame11.Location = New System.Drawing.Point(878, 284)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(292, 336)
        Me.OptionCheckThree.Location = New System.Drawing.Point(8, 18)
        Me.OptionCheckThree.Name = "OptionCheckThree"
        Me.OptionCheckThree.Size = New System.Drawing.Size(276, 20)
        Me.OptionCheckThree.Text = "Отчет"
        Me.Check1.Location = New System.Drawing.Point(8, 40)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(276, 20)
        Me.Check1.Text = "Учитывать растянутый бетон"
        Me.OperationOptionOneA.Checked = True
        Me.OperationOptionOneA.Location = New System.Drawing.Point(8, 62)
        Me.OperationOptionOneA.Name = "OperationOptionOneA"
        Me.OperationOptionOneA.Size = New System.Drawing.Size(276, 20)
        Me.OperationOptionOneA.Text = "Цвет по деформациям"
        Me.OperationOptionOneB.Location = New System.Drawing.Point(8, 84)
        Me.OperationOptionOneB.Name = "OperationOptionOneB"
        Me.OperationOptionOneB.Size = New System.Drawing.Size(276, 20)
        Me.OperationOptionOneB.Visible = False
        Me.Op1Options.SetIndex(Me.OperationOptionOneA, CType(0, Short))
        Me.Op1Options.SetIndex(Me.OperationOptionOneB, CType(1, Short))
        Me.CaptionFour.Location = New System.Drawing.Point(8, 110)
        Me.CaptionFour.Name = "CaptionFour"
        Me.CaptionFour.Size = New System.Drawing.Size(276, 16)
        Me.CaptionFive.Location = New System.Drawing.Point(8, 130)
        Me.CaptionFive.Name = "CaptionFive"
        Me.CaptionFive.Size = New System.Drawing.Size(276, 16)
        Me.Label16.Location = New System.Drawing.Point(8, 150)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(276, 16)
        Me._Label6_0.Location = New System.Drawing.Point(8, 174)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.Size = New System.Drawing.Size(90, 16)
        Me._Label6_0.Visible = False
        Me._Label6_1.Location = New System.Drawing.Point(100, 174)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.Size = New System.Drawing.Size(90, 16)
        Me._Label6_1.Visible = False
        Me._Label6_2.Location = New System.Drawing.Point(192, 174)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.Size = New System.Drawing.Size(90, 16)
        Me._Label6_2.Visible = False
        Me.Label6.SetIndex(Me._Label6_0, CType(0, Short))
        Me.Label6.SetIndex(Me._Label6_1, CType(1, Short))
        Me.Label6.SetIndex(Me._Label6_2, CType(2, Short))
        Me.Text9.Location = New System.Drawing.Point(8, 196)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(134, 20)
        Me.Text3.Location = New System.Drawing.Point(150, 196)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(134, 20)
        Me.Combo2.Location = New System.Drawing.Point(8, 222)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(134, 21)
        Me.ResultBoxFive.Location = New System.Drawing.Point(150, 222)
        Me.ResultBoxFive.Name = "ResultBoxFive"
        Me.ResultBoxFive.Size = New System.Drawing.Size(134, 20)
        Me.Image2.Location = New System.Drawing.Point(8, 250)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(60, 60)
        Me.Image2.Visible = False
        Me.Text7.Location = New System.Drawing.Point(150, 250)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(134, 20)
        Me.Text7.Visible = False
        '
        'Label25, Button1-3: no code touches them
        '
        Me.Label25.Location = New System.Drawing.Point(880, 632)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(60, 16)
        Me.Label25.Visible = False
        Me.Button1.Location = New System.Drawing.Point(944, 628)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.Visible = False
        Me.Button2.Location = New System.Drawing.Point(1020, 628)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.Visible = False
        Me.Button3.Location = New System.Drawing.Point(1096, 628)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.Visible = False
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1176, 680)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Расчет прочности нормального сечения по НДМ"
        Me.ResumeLayout(False)
    End Sub
#End Region
End Class
End Namespace
