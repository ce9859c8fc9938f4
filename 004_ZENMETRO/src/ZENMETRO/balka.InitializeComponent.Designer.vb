Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ' The designer's layout of this form was lost with its resources: the controls are laid out
    ' plainly, each in the frame its declaration group or the code names, with the captions and
    ' values the code sets, tests or reads. Forces mode shows the left part (kfw = 9960 twips),
    ' scheme mode adds the frames on the right (kfw = 17925). The code counts the items of SB1
    ' and of each toolbar from 1, so item 0 is a spare panel (g1) or a separator.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer9 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me._Timer12_0 = New System.Windows.Forms.Timer(Me.components)
        Me._Timer12_1 = New System.Windows.Forms.Timer(Me.components)
        Me._Timer12_2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer13 = New System.Windows.Forms.Timer(Me.components)
        Me.getfileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.getfileSave = New System.Windows.Forms.SaveFileDialog()
        Me.mnufile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOPEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ап = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSAVE = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSAVEAS = New System.Windows.Forms.ToolStripMenuItem
        Me.mnbe = New System.Windows.Forms.ToolStripMenuItem
        Me._m_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_5 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_6 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_7 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_8 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_9 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_10 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_11 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_12 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_13 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_14 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_15 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_16 = New System.Windows.Forms.ToolStripMenuItem
        Me._m_17 = New System.Windows.Forms.ToolStripMenuItem
        Me.fnhn = New System.Windows.Forms.ToolStripSeparator
        Me.kur = New System.Windows.Forms.ToolStripMenuItem
        Me._hthy_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._hthy_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._hthy_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.frgr = New System.Windows.Forms.ToolStripMenuItem
        Me.usv = New System.Windows.Forms.ToolStripMenuItem
        Me.tgr = New System.Windows.Forms.ToolStripSeparator
        Me.rtee = New System.Windows.Forms.ToolStripMenuItem
        Me.rhyh = New System.Windows.Forms.ToolStripMenuItem
        Me.ere = New System.Windows.Forms.ToolStripMenuItem
        Me.fd = New System.Windows.Forms.ToolStripSeparator
        Me.dfr = New System.Windows.Forms.ToolStripMenuItem
        Me.efr = New System.Windows.Forms.ToolStripMenuItem
        Me.mnvrprt = New System.Windows.Forms.ToolStripMenuItem
        Me._mn_progib_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._mn_progib_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ytyj = New System.Windows.Forms.ToolStripSeparator
        Me.hrthdcd = New System.Windows.Forms.ToolStripMenuItem
        Me.gfbfn = New System.Windows.Forms.ToolStripSeparator
        Me.nnn = New System.Windows.Forms.ToolStripMenuItem
        Me.iweiu = New System.Windows.Forms.ToolStripSeparator
        Me.xxx0 = New System.Windows.Forms.ToolStripMenuItem
        Me.xxx1 = New System.Windows.Forms.ToolStripMenuItem
        Me.xxx2 = New System.Windows.Forms.ToolStripMenuItem
        Me.yjyhj = New System.Windows.Forms.ToolStripSeparator
        Me.bzda = New System.Windows.Forms.ToolStripMenuItem
        Me.thwrth = New System.Windows.Forms.ToolStripSeparator
        Me.vnecent_sluch = New System.Windows.Forms.ToolStripMenuItem
        Me.dop = New System.Windows.Forms.ToolStripMenuItem
        Me.gs = New System.Windows.Forms.ToolStripMenuItem
        Me.shp1 = New System.Windows.Forms.ToolStripMenuItem
        Me.shp = New System.Windows.Forms.ToolStripMenuItem
        Me.fgdgr = New System.Windows.Forms.ToolStripSeparator
        Me.ksst = New System.Windows.Forms.ToolStripMenuItem
        Me.krst = New System.Windows.Forms.ToolStripMenuItem
        Me.dgh = New System.Windows.Forms.ToolStripSeparator
        Me.hkdj = New System.Windows.Forms.ToolStripMenuItem
        Me.t319 = New System.Windows.Forms.ToolStripMenuItem
        Me.hkdjs = New System.Windows.Forms.ToolStripMenuItem
        Me.fgrtt = New System.Windows.Forms.ToolStripSeparator
        Me.errtg = New System.Windows.Forms.ToolStripMenuItem
        Me.ergr = New System.Windows.Forms.ToolStripMenuItem
        Me.kjjhgb = New System.Windows.Forms.ToolStripSeparator
        Me.ktre = New System.Windows.Forms.ToolStripMenuItem
        Me.jhggyugu = New System.Windows.Forms.ToolStripSeparator
        Me.arz = New System.Windows.Forms.ToolStripMenuItem
        Me.rfergtrg = New System.Windows.Forms.ToolStripSeparator
        Me.pra = New System.Windows.Forms.ToolStripMenuItem
        Me.rger = New System.Windows.Forms.ToolStripSeparator
        Me.qqq = New System.Windows.Forms.ToolStripMenuItem
        Me.www = New System.Windows.Forms.ToolStripMenuItem
        Me.gdfgh = New System.Windows.Forms.ToolStripSeparator
        Me.eee = New System.Windows.Forms.ToolStripMenuItem
        Me.jdhue = New System.Windows.Forms.ToolStripMenuItem
        Me.kdm = New System.Windows.Forms.ToolStripMenuItem
        Me.hdurr = New System.Windows.Forms.ToolStripMenuItem
        Me.hdurr1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Rtgw = New System.Windows.Forms.ToolStripSeparator
        Me.rszo = New System.Windows.Forms.ToolStripMenuItem
        Me.poper = New System.Windows.Forms.ToolStripMenuItem
        Me.shh = New System.Windows.Forms.ToolStripMenuItem
        Me.jhy = New System.Windows.Forms.ToolStripMenuItem
        Me.a6 = New System.Windows.Forms.ToolStripMenuItem
        Me.a8 = New System.Windows.Forms.ToolStripMenuItem
        Me.a10 = New System.Windows.Forms.ToolStripMenuItem
        Me.a12 = New System.Windows.Forms.ToolStripMenuItem
        Me.rhtit = New System.Windows.Forms.ToolStripSeparator
        Me.kst3 = New System.Windows.Forms.ToolStripMenuItem
        Me.kst4 = New System.Windows.Forms.ToolStripMenuItem
        Me.yhjg = New System.Windows.Forms.ToolStripSeparator
        Me.efrf1 = New System.Windows.Forms.ToolStripMenuItem
        Me.efrf = New System.Windows.Forms.ToolStripMenuItem
        Me.fgrttr = New System.Windows.Forms.ToolStripSeparator
        Me.ktre1 = New System.Windows.Forms.ToolStripMenuItem
        Me.fdg = New System.Windows.Forms.ToolStripSeparator
        Me.podh1 = New System.Windows.Forms.ToolStripMenuItem
        Me.podh2 = New System.Windows.Forms.ToolStripMenuItem
        Me.dfg = New System.Windows.Forms.ToolStripSeparator
        Me.yth = New System.Windows.Forms.ToolStripMenuItem
        Me.bgh = New System.Windows.Forms.ToolStripMenuItem
        Me.eii = New System.Windows.Forms.ToolStripMenuItem
        Me.Dhytj = New System.Windows.Forms.ToolStripSeparator
        Me.rgh = New System.Windows.Forms.ToolStripMenuItem
        Me.rsh = New System.Windows.Forms.ToolStripMenuItem
        Me.mntre = New System.Windows.Forms.ToolStripMenuItem
        Me.mksewji1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mksewji = New System.Windows.Forms.ToolStripMenuItem
        Me.hfghfd = New System.Windows.Forms.ToolStripSeparator
        Me.kprklkf1 = New System.Windows.Forms.ToolStripMenuItem
        Me.kprklkf_ = New System.Windows.Forms.ToolStripSeparator
        Me._kprklkf_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._kprklkf_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._kprklkf_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mn_progib1 = New System.Windows.Forms.ToolStripMenuItem
        Me.erfref = New System.Windows.Forms.ToolStripMenuItem
        Me.fdwef = New System.Windows.Forms.ToolStripMenuItem
        Me.edwed = New System.Windows.Forms.ToolStripSeparator
        Me.f120 = New System.Windows.Forms.ToolStripMenuItem
        Me.f150 = New System.Windows.Forms.ToolStripMenuItem
        Me.f200 = New System.Windows.Forms.ToolStripMenuItem
        Me.f250 = New System.Windows.Forms.ToolStripMenuItem
        Me.f300 = New System.Windows.Forms.ToolStripMenuItem
        Me.f400 = New System.Windows.Forms.ToolStripMenuItem
        Me.f500 = New System.Windows.Forms.ToolStripMenuItem
        Me.fzad = New System.Windows.Forms.ToolStripMenuItem
        Me.jyjyt = New System.Windows.Forms.ToolStripSeparator
        Me.fzad1 = New System.Windows.Forms.ToolStripMenuItem
        Me.dsf = New System.Windows.Forms.ToolStripMenuItem
        Me._rt1_0 = New System.Windows.Forms.ToolStripMenuItem
        Me._rt1_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._rt1_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._rt1_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._rt1_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.rtyjju = New System.Windows.Forms.ToolStripSeparator
        Me.fot75 = New System.Windows.Forms.ToolStripMenuItem
        Me.fot50 = New System.Windows.Forms.ToolStripMenuItem
        Me.fot40 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuplt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuspravka1 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuspravka_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuspravka_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuspravka2 = New System.Windows.Forms.ToolStripSeparator
        Me._mnuspravka3_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._mnuspravka3_5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuspravka4 = New System.Windows.Forms.ToolStripSeparator
        Me.m_spravk15 = New System.Windows.Forms.ToolStripMenuItem
        Me.kl = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar4_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar4_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar4_Button3 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar4_Button4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar3_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar3_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar3_Button3 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar3_Button4 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar3_Button5 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar3_Button6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar2_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar2_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar2_Button3 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar2_Button4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me._Tb4_Button1 = New System.Windows.Forms.ToolStripDropDownButton
        Me._Tb4_Button2 = New System.Windows.Forms.ToolStripSeparator
        Me._Tb4_Button3 = New System.Windows.Forms.ToolStripDropDownButton
        Me._Tb4_Button4 = New System.Windows.Forms.ToolStripDropDownButton
        Me._Tb4_Button1_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me._Tb4_Button1_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem
        Me._Tb4_Button3_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me._Tb4_Button4_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me.g1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._SB1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Text1_0 = New System.Windows.Forms.TextBox
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Text1_1 = New System.Windows.Forms.TextBox
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._Text1_2 = New System.Windows.Forms.TextBox
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Text1_15 = New System.Windows.Forms.TextBox
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Text1_23 = New System.Windows.Forms.TextBox
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Text1_22 = New System.Windows.Forms.TextBox
        Me._Command9_2 = New System.Windows.Forms.Button
        Me._Command9_13 = New System.Windows.Forms.Button
        Me._Label3_5 = New System.Windows.Forms.Label
        Me._Text1_20 = New System.Windows.Forms.TextBox
        Me._Label3_6 = New System.Windows.Forms.Label
        Me._Text1_25 = New System.Windows.Forms.TextBox
        Me._Label6_0 = New System.Windows.Forms.Label
        Me._Text1_30 = New System.Windows.Forms.TextBox
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._Text1_35 = New System.Windows.Forms.TextBox
        Me._Label6_2 = New System.Windows.Forms.Label
        Me._Label3_13 = New System.Windows.Forms.Label
        Me._Text1_5 = New System.Windows.Forms.TextBox
        Me._Label3_14 = New System.Windows.Forms.Label
        Me._Text1_6 = New System.Windows.Forms.TextBox
        Me._Label3_22 = New System.Windows.Forms.Label
        Me.Text20 = New System.Windows.Forms.TextBox
        Me._Label3_25 = New System.Windows.Forms.Label
        Me.Text21 = New System.Windows.Forms.TextBox
        Me._Label3_26 = New System.Windows.Forms.Label
        Me.Text22 = New System.Windows.Forms.TextBox
        Me._Label3_15 = New System.Windows.Forms.Label
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me._Label3_27 = New System.Windows.Forms.Label
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me._Label3_30 = New System.Windows.Forms.Label
        Me.Combo4 = New System.Windows.Forms.ComboBox
        Me._Label3_31 = New System.Windows.Forms.Label
        Me.Combo5 = New System.Windows.Forms.ComboBox
        Me._Label3_8 = New System.Windows.Forms.Label
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me._Text1_13 = New System.Windows.Forms.TextBox
        Me._Label3_9 = New System.Windows.Forms.Label
        Me._Label3_1 = New System.Windows.Forms.Label
        Me.Command4 = New System.Windows.Forms.Button
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me._Text1_18 = New System.Windows.Forms.TextBox
        Me._Text1_19 = New System.Windows.Forms.TextBox
        Me._Frame8_0 = New System.Windows.Forms.GroupBox
        Me._Frame8_1 = New System.Windows.Forms.GroupBox
        Me.Toolbar4 = New System.Windows.Forms.ToolStrip
        Me.Image6 = New System.Windows.Forms.PictureBox
        Me._Combo1_1 = New System.Windows.Forms.ComboBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._Label3_10 = New System.Windows.Forms.Label
        Me._Text1_17 = New System.Windows.Forms.TextBox
        Me._Label3_3 = New System.Windows.Forms.Label
        Me._Text1_16 = New System.Windows.Forms.TextBox
        Me._Label3_7 = New System.Windows.Forms.Label
        Me._Text1_8 = New System.Windows.Forms.TextBox
        Me._Label3_23 = New System.Windows.Forms.Label
        Me._Text1_9 = New System.Windows.Forms.TextBox
        Me._Label3_28 = New System.Windows.Forms.Label
        Me._Text1_28 = New System.Windows.Forms.TextBox
        Me._Label3_4 = New System.Windows.Forms.Label
        Me._Text1_26 = New System.Windows.Forms.TextBox
        Me._Label3_24 = New System.Windows.Forms.Label
        Me._Text1_27 = New System.Windows.Forms.TextBox
        Me._Label3_11 = New System.Windows.Forms.Label
        Me._Text1_10 = New System.Windows.Forms.TextBox
        Me._Op6_0 = New System.Windows.Forms.RadioButton
        Me._Op6_1 = New System.Windows.Forms.RadioButton
        Me.Command1 = New System.Windows.Forms.Button
        Me.Text13 = New System.Windows.Forms.TextBox
        Me._Frame6_0 = New System.Windows.Forms.GroupBox
        Me._Text8_0 = New System.Windows.Forms.TextBox
        Me._Text8_1 = New System.Windows.Forms.TextBox
        Me._Text8_2 = New System.Windows.Forms.TextBox
        Me._Text8_3 = New System.Windows.Forms.TextBox
        Me._Text8_4 = New System.Windows.Forms.TextBox
        Me.Text23 = New System.Windows.Forms.TextBox
        Me.Text24 = New System.Windows.Forms.TextBox
        Me.Text25 = New System.Windows.Forms.TextBox
        Me.Text29 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me._Text26_0 = New System.Windows.Forms.TextBox
        Me.Pb1 = New System.Windows.Forms.ProgressBar
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.P1 = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me._Text7_40 = New System.Windows.Forms.TextBox
        Me._Label3_34 = New System.Windows.Forms.Label
        Me.Option4 = New System.Windows.Forms.RadioButton
        Me.Option5 = New System.Windows.Forms.RadioButton
        Me.Option6 = New System.Windows.Forms.RadioButton
        Me._Text7_0 = New System.Windows.Forms.TextBox
        Me._Text7_1 = New System.Windows.Forms.TextBox
        Me._Text7_2 = New System.Windows.Forms.TextBox
        Me._Text7_3 = New System.Windows.Forms.TextBox
        Me._Text7_4 = New System.Windows.Forms.TextBox
        Me._Text7_5 = New System.Windows.Forms.TextBox
        Me._Text7_6 = New System.Windows.Forms.TextBox
        Me._Text7_7 = New System.Windows.Forms.TextBox
        Me._Text7_8 = New System.Windows.Forms.TextBox
        Me._Text7_9 = New System.Windows.Forms.TextBox
        Me._Text7_10 = New System.Windows.Forms.TextBox
        Me._Text7_11 = New System.Windows.Forms.TextBox
        Me._Text7_12 = New System.Windows.Forms.TextBox
        Me._Text7_13 = New System.Windows.Forms.TextBox
        Me._Text7_14 = New System.Windows.Forms.TextBox
        Me._Text7_15 = New System.Windows.Forms.TextBox
        Me._Text7_16 = New System.Windows.Forms.TextBox
        Me._Text7_17 = New System.Windows.Forms.TextBox
        Me._Text7_18 = New System.Windows.Forms.TextBox
        Me._Text7_19 = New System.Windows.Forms.TextBox
        Me._Text7_20 = New System.Windows.Forms.TextBox
        Me._Text7_21 = New System.Windows.Forms.TextBox
        Me._Text7_22 = New System.Windows.Forms.TextBox
        Me._Text7_23 = New System.Windows.Forms.TextBox
        Me._Text7_24 = New System.Windows.Forms.TextBox
        Me._Text7_25 = New System.Windows.Forms.TextBox
        Me._Text7_26 = New System.Windows.Forms.TextBox
        Me._Text7_27 = New System.Windows.Forms.TextBox
        Me._Text7_28 = New System.Windows.Forms.TextBox
        Me._Text7_29 = New System.Windows.Forms.TextBox
        Me._Text7_30 = New System.Windows.Forms.TextBox
        Me._Text7_31 = New System.Windows.Forms.TextBox
        Me._Text7_32 = New System.Windows.Forms.TextBox
        Me._Text7_33 = New System.Windows.Forms.TextBox
        Me._Text7_34 = New System.Windows.Forms.TextBox
        Me._Text7_35 = New System.Windows.Forms.TextBox
        Me._Text7_36 = New System.Windows.Forms.TextBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me._Option3_0 = New System.Windows.Forms.RadioButton
        Me._Option3_1 = New System.Windows.Forms.RadioButton
        Me._Option3_2 = New System.Windows.Forms.RadioButton
        Me._Option3_3 = New System.Windows.Forms.RadioButton
        Me._Option3_4 = New System.Windows.Forms.RadioButton
        Me._Option3_5 = New System.Windows.Forms.RadioButton
        Me._Option3_6 = New System.Windows.Forms.RadioButton
        Me._Option3_7 = New System.Windows.Forms.RadioButton
        Me._Option3_8 = New System.Windows.Forms.RadioButton
        Me._Option3_9 = New System.Windows.Forms.RadioButton
        Me._Option3_10 = New System.Windows.Forms.RadioButton
        Me._Option3_11 = New System.Windows.Forms.RadioButton
        Me._Option3_12 = New System.Windows.Forms.RadioButton
        Me._Option3_13 = New System.Windows.Forms.RadioButton
        Me._Option3_14 = New System.Windows.Forms.RadioButton
        Me._Option3_15 = New System.Windows.Forms.RadioButton
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Text1_12 = New System.Windows.Forms.TextBox
        Me._Label3_16 = New System.Windows.Forms.Label
        Me._Text1_14 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me._Text1_21 = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me._Frame6_1 = New System.Windows.Forms.GroupBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.Frame15 = New System.Windows.Forms.GroupBox
        Me._Label13_0 = New System.Windows.Forms.Label
        Me._Label13_1 = New System.Windows.Forms.Label
        Me.Pb2 = New System.Windows.Forms.ProgressBar
        Me.Command8 = New System.Windows.Forms.Button
        Me._Command9_9 = New System.Windows.Forms.Button
        Me._Command9_1 = New System.Windows.Forms.Button
        Me._Command9_0 = New System.Windows.Forms.Button
        Me._Command9_4 = New System.Windows.Forms.Button
        Me._cmdrasch_0 = New System.Windows.Forms.Button
        Me._cmdrasch_1 = New System.Windows.Forms.Button
        Me.rasch_prolet = New System.Windows.Forms.Button
        Me.cmd2 = New System.Windows.Forms.Button
        Me.Command7 = New System.Windows.Forms.Button
        Me._Frame6_2 = New System.Windows.Forms.GroupBox
        Me.Text15 = New System.Windows.Forms.TextBox
        Me.Command29 = New System.Windows.Forms.Button
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.p2 = New System.Windows.Forms.PictureBox
        Me._Label3_29 = New System.Windows.Forms.Label
        Me._Option7_6 = New System.Windows.Forms.RadioButton
        Me._Option7_7 = New System.Windows.Forms.RadioButton
        Me._Option7_8 = New System.Windows.Forms.RadioButton
        Me._Option7_9 = New System.Windows.Forms.RadioButton
        Me._Option7_10 = New System.Windows.Forms.RadioButton
        Me._Option7_11 = New System.Windows.Forms.RadioButton
        Me._Option7_12 = New System.Windows.Forms.RadioButton
        Me.Toolbar3 = New System.Windows.Forms.ToolStrip
        Me.Combo6 = New System.Windows.Forms.ComboBox
        Me._Check2_0 = New System.Windows.Forms.CheckBox
        Me._Check2_2 = New System.Windows.Forms.CheckBox
        Me._Check2_3 = New System.Windows.Forms.CheckBox
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.Tb4 = New System.Windows.Forms.ToolStrip
        Me._Label12_2 = New System.Windows.Forms.Label
        Me.Ch3 = New System.Windows.Forms.CheckBox
        Me.Ch4 = New System.Windows.Forms.CheckBox
        Me.Image4 = New System.Windows.Forms.PictureBox
        Me._Label12_0 = New System.Windows.Forms.Label
        Me._Label12_1 = New System.Windows.Forms.Label
        Me._Label3_12 = New System.Windows.Forms.Label
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text100 = New System.Windows.Forms.TextBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.Text140 = New System.Windows.Forms.TextBox
        Me.Text16 = New System.Windows.Forms.TextBox
        Me.Text160 = New System.Windows.Forms.TextBox
        Me._Text1_3 = New System.Windows.Forms.TextBox
        Me._Text1_7 = New System.Windows.Forms.TextBox
        Me._Text1_11 = New System.Windows.Forms.TextBox
        Me._Frame14_0 = New System.Windows.Forms.GroupBox
        Me._Command9_7 = New System.Windows.Forms.Button
        Me._Command9_12 = New System.Windows.Forms.Button
        Me._Command9_8 = New System.Windows.Forms.Button
        Me._Command9_10 = New System.Windows.Forms.Button
        Me._Frame14_4 = New System.Windows.Forms.GroupBox
        Me.MS1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MS4 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MS5 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MS6 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MS2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.MS3 = New AxMSFlexGridLib.AxMSFlexGrid
        Me._Option7_0 = New System.Windows.Forms.RadioButton
        Me._Option7_1 = New System.Windows.Forms.RadioButton
        Me._Option7_2 = New System.Windows.Forms.RadioButton
        Me._Option7_3 = New System.Windows.Forms.RadioButton
        Me._Option7_4 = New System.Windows.Forms.RadioButton
        Me._Option7_5 = New System.Windows.Forms.RadioButton
        Me._Frame14_3 = New System.Windows.Forms.GroupBox
        Me._Check2_1 = New System.Windows.Forms.CheckBox
        Me._Check2_4 = New System.Windows.Forms.CheckBox
        Me._Command9_11 = New System.Windows.Forms.Button
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.p3 = New System.Windows.Forms.PictureBox
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip
        Me._Command9_5 = New System.Windows.Forms.Button
        Me._Command9_6 = New System.Windows.Forms.Button
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.p4 = New System.Windows.Forms.PictureBox
        Me.p5 = New System.Windows.Forms.PictureBox
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me._Label12_3 = New System.Windows.Forms.Label
        Me.cboHKey = New System.Windows.Forms.ComboBox
        Me.lblValue = New System.Windows.Forms.Label
        Me.txtKey = New System.Windows.Forms.TextBox
        Me.txtSubkey = New System.Windows.Forms.TextBox
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Text27 = New System.Windows.Forms.TextBox
        Me.Text28 = New System.Windows.Forms.TextBox
        Me.TextBox37 = New System.Windows.Forms.TextBox
        Me.TextBox38 = New System.Windows.Forms.TextBox
        Me.TextBox39 = New System.Windows.Forms.TextBox
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.SB1 = New System.Windows.Forms.StatusStrip
        Me.Text1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text7 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text8 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Text26 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label12 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label13 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Option3 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Option7 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Op6 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Check2 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.Combo1 = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.Command9 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.cmdrasch = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.Frame6 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Frame8 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Frame14 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.m = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.hthy = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.mn_progib = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.rt1 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.kprklkf = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.mnuspravka = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.mnuspravka3 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.mnuspravka5 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.Timer12 = New Microsoft.VisualBasic.Compatibility.VB6.TimerArray(Me.components)
        Me.SuspendLayout()
        '
        'Timers: Timer2 and Timer8 check the licence at the start, Timer10 counts down and then unlocks
        'the menus and frames, Timer11 takes the single-instance lock, Timer12(1) makes the request code
        'and Timer12(2) redraws once; the code starts the others.
        '
        Me.Timer2.Enabled = True
        Me.Timer8.Enabled = True
        Me.Timer10.Enabled = True
        Me.Timer10.Interval = 1000
        Me.Timer11.Enabled = True
        Me.Timer12.SetIndex(Me._Timer12_0, CType(0, Short))
        Me._Timer12_1.Enabled = True
        Me.Timer12.SetIndex(Me._Timer12_1, CType(1, Short))
        Me._Timer12_2.Enabled = True
        Me.Timer12.SetIndex(Me._Timer12_2, CType(2, Short))
        '
        'ImageList1: blank pictures, Tb4 and Image4 show the images 8 to 11
        '
        For i As Integer = 0 To 11
            Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'MainMenu1
        '
        'Where the menus are wider than the form, as under Mono's font, they wrap onto a second row
        Me.MainMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnufile, Me.mnbe, Me.frgr, Me.dop, Me.poper, Me.mntre, Me.mn_progib1, Me.dsf, Me.mnuplt, Me.mnuspravka1, Me.kl})
        Me.mnufile.Text = "Файл"
        Me.mnufile.Visible = False
        Me.mnufile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOPEN, Me.ап, Me.mnuSAVE, Me.mnuSAVEAS})
        Me.mnuOPEN.Text = "Открыть..."
        Me.mnuSAVE.Text = "Сохранить"
        Me.mnuSAVEAS.Text = "Сохранить как..."
        Me.mnbe.Text = "Бетон"
        Me.mnbe.Visible = False
        Me.mnbe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._m_1, Me._m_2, Me._m_3, Me._m_4, Me._m_5, Me._m_6, Me._m_7, Me._m_8, Me._m_9, Me._m_10, Me._m_11, Me._m_12, Me._m_13, Me._m_14, Me._m_15, Me._m_16, Me._m_17, Me.fnhn, Me.kur, Me._hthy_0, Me._hthy_2, Me._hthy_4})
        Me._m_1.Text = "Бетон В2"
        Me.m.SetIndex(Me._m_1, CType(1, Short))
        Me._m_2.Text = "Бетон В2.5"
        Me.m.SetIndex(Me._m_2, CType(2, Short))
        Me._m_3.Text = "Бетон В3.5"
        Me.m.SetIndex(Me._m_3, CType(3, Short))
        Me._m_4.Text = "Бетон В5"
        Me.m.SetIndex(Me._m_4, CType(4, Short))
        Me._m_5.Text = "Бетон В10"
        Me.m.SetIndex(Me._m_5, CType(5, Short))
        Me._m_6.Text = "Бетон В12.5"
        Me.m.SetIndex(Me._m_6, CType(6, Short))
        Me._m_7.Text = "Бетон В15"
        Me.m.SetIndex(Me._m_7, CType(7, Short))
        Me._m_8.Text = "Бетон В20"
        Me.m.SetIndex(Me._m_8, CType(8, Short))
        Me._m_9.Text = "Бетон В25"
        Me._m_9.Checked = True
        Me.m.SetIndex(Me._m_9, CType(9, Short))
        Me._m_10.Text = "Бетон В30"
        Me.m.SetIndex(Me._m_10, CType(10, Short))
        Me._m_11.Text = "Бетон В35"
        Me.m.SetIndex(Me._m_11, CType(11, Short))
        Me._m_12.Text = "Бетон В40"
        Me.m.SetIndex(Me._m_12, CType(12, Short))
        Me._m_13.Text = "Бетон В45"
        Me.m.SetIndex(Me._m_13, CType(13, Short))
        Me._m_14.Text = "Бетон В50"
        Me.m.SetIndex(Me._m_14, CType(14, Short))
        Me._m_15.Text = "Бетон В55"
        Me.m.SetIndex(Me._m_15, CType(15, Short))
        Me._m_16.Text = "Бетон В60"
        Me.m.SetIndex(Me._m_16, CType(16, Short))
        Me._m_17.Text = "Бетон - задать"
        Me.m.SetIndex(Me._m_17, CType(17, Short))
        Me.kur.Text = "1.0 - Коэффициент условий работы (yb)"
        Me._hthy_0.Text = "2.5 - Коэффициент ползучести бетона (фb,cr - табл.6.12 СП63.13330.21012)"
        Me._hthy_0.Enabled = False
        Me.hthy.SetIndex(Me._hthy_0, CType(0, Short))
        Me._hthy_2.Text = "0.0035 - Относительные деформации сжатого бетона (Eb2 - п.6.1.20 СП63.13330.2012)"
        Me._hthy_2.Enabled = False
        Me.hthy.SetIndex(Me._hthy_2, CType(2, Short))
        Me._hthy_4.Text = "0.85 - Характеристика сжатой зоны бетона (w - п.8.1.6 СП63.13330.2012)"
        Me._hthy_4.Enabled = False
        Me.hthy.SetIndex(Me._hthy_4, CType(4, Short))
        Me.frgr.Text = "Расчет"
        Me.frgr.Visible = False
        Me.frgr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.usv, Me.tgr, Me.rtee, Me.rhyh, Me.ere, Me.fd, Me.dfr, Me.efr, Me.mnvrprt, Me._mn_progib_0, Me._mn_progib_1, Me.ytyj, Me.hrthdcd, Me.gfbfn, Me.nnn, Me.iweiu, Me.xxx0, Me.xxx1, Me.xxx2, Me.yjyhj, Me.bzda, Me.thwrth, Me.vnecent_sluch})
        Me.usv.Text = "Учитывать собственный вес"
        Me.rtee.Text = "Армирование по проценту"
        Me.rhyh.Text = "Эквивалентное армирование"
        Me.ere.Text = "Расчет с отчетом"
        Me.dfr.Text = "Расчет продольной арматуры"
        Me.dfr.Checked = True
        Me.efr.Text = "Расчет поперечной арматуры"
        Me.efr.Checked = True
        Me.mnvrprt.Text = "Расчет по трещинам"
        Me._mn_progib_0.Text = "Расчет по прогибу"
        Me.mn_progib.SetIndex(Me._mn_progib_0, CType(0, Short))
        Me._mn_progib_1.Text = "Расчет на огнестойкость"
        Me.mn_progib.SetIndex(Me._mn_progib_1, CType(1, Short))
        Me.hrthdcd.Text = "Недопустимый прогиб считать отказом сечения"
        Me.nnn.Text = "Подбор сечения: полный перебор"
        Me.xxx0.Text = "Подбор сечения: высота зафиксирована"
        Me.xxx1.Text = "Подбор сечения: ширина зафиксирована"
        Me.xxx2.Text = "Подбор сечения: конструктивное поперечное армирование"
        Me.bzda.Text = "База данных"
        Me.vnecent_sluch.Text = "Элемент статически неопределимой конструкции"
        Me.dop.Text = "Арматура"
        Me.dop.Visible = False
        Me.dop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.gs, Me.shp1, Me.shp, Me.fgdgr, Me.ksst, Me.krst, Me.dgh, Me.hkdj, Me.t319, Me.hkdjs, Me.fgrtt, Me.errtg, Me.ergr, Me.kjjhgb, Me.ktre, Me.jhggyugu, Me.arz, Me.rfergtrg, Me.pra, Me.rger, Me.qqq, Me.www, Me.gdfgh, Me.eee, Me.jdhue, Me.kdm, Me.hdurr, Me.hdurr1, Me.Rtgw, Me.rszo})
        Me.gs.Text = "4000 кг/см2 (Gsc,u)"
        Me.shp1.Text = "0 - Шаг верхней арматуры,мм (0-произвольно)"
        Me.shp.Text = "0 - Шаг нижней арматуры,мм (0-произвольно)"
        Me.ksst.Text = "0 - Количество верхних стержней (0-произвольно)"
        Me.krst.Text = "0 - Количество нижних стержней (0-произвольно)"
        Me.hkdj.Text = "Учитывать сжатую арматуру"
        Me.hkdj.Checked = True
        Me.t319.Text = "Ограничение x/h0 <= xR"
        Me.hkdjs.Text = "Не учитывать сжатую арматуру"
        Me.errtg.Text = "Проверка"
        Me.ergr.Text = "Подбор"
        Me.ergr.Checked = True
        Me.ktre.Text = "1 - Коэффициент запаса по площади продольной арматуры (при подборе)"
        Me.arz.Text = "Зеркальное армирование"
        Me.pra.Text = "0 - Процент армирования (0-не учитывать)"
        Me.qqq.Text = "Шаг стержней неизменен при корректировке размеров сечения и значений защитных слоев"
        Me.www.Text = "Количество стержней неизменно при корректировке размеров сечения и значений защитных слоев"
        Me.www.Checked = True
        Me.eee.Text = "Не проверять минимальный шаг стержней"
        Me.jdhue.Text = "Не проверять максимальный шаг стержней"
        Me.kdm.Text = "Допускать один стержень"
        Me.hdurr.Text = "Не проверять защитный слой"
        Me.hdurr1.Text = "Не проверять размеры свесов полок"
        Me.rszo.Text = "Показывать сжатую зону"
        Me.poper.Text = "Хомуты"
        Me.poper.Visible = False
        Me.poper.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.shh, Me.jhy, Me.a6, Me.a8, Me.a10, Me.a12, Me.rhtit, Me.kst3, Me.kst4, Me.yhjg, Me.efrf1, Me.efrf, Me.fgrttr, Me.ktre1, Me.fdg, Me.podh1, Me.podh2, Me.dfg, Me.yth, Me.bgh, Me.eii, Me.Dhytj, Me.rgh, Me.rsh})
        Me.shh.Text = "0 - Шаг хомутов, мм (0-произвольно)"
        Me.jhy.Text = "50 - Минимально допустимый шаг Sw, мм (при подборе)"
        Me.a6.Text = "0.283 - Площадь стержня d6, см2"
        Me.a8.Text = "0.503 - Площадь стержня d8, см2"
        Me.a8.Checked = True
        Me.a10.Text = "0.785 - Площадь стержня d10, см2"
        Me.a12.Text = "1.131 - Площадь стержня d12, см2"
        Me.kst3.Text = "0 - Количество стержней (0-произвольно)"
        Me.kst4.Text = "2 - Максимальное количество стержней (при подборе)"
        Me.efrf1.Text = "Проверка"
        Me.efrf.Text = "Подбор"
        Me.efrf.Checked = True
        Me.ktre1.Text = "1 - Коэффициент запаса по площади поперечной арматуры (при подборе)"
        Me.podh1.Text = "Подбирать шаг хомутов"
        Me.podh1.Checked = True
        Me.podh2.Text = "Подбирать количество стержней"
        Me.yth.Text = "Учитывать силу Q1"
        Me.yth.Enabled = False
        Me.bgh.Text = "Проверка 0.5*Rbt*b*h0 <= Qb <= 2.5*Rbt*b*h0"
        Me.bgh.Checked = True
        Me.eii.Text = "Ограничение C <= 3*h0"
        Me.eii.Checked = True
        Me.rgh.Text = "Поперечные стержни у продольных и между ними"
        Me.rsh.Text = "Поперечные стержни только у продольных"
        Me.rsh.Checked = True
        Me.mntre.Text = "Трещины"
        Me.mntre.Visible = False
        Me.mntre.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mksewji1, Me.mksewji, Me.hfghfd, Me.kprklkf1, Me.kprklkf_, Me._kprklkf_2, Me._kprklkf_3, Me._kprklkf_4})
        Me.mksewji1.Text = "0.4 (мм) - Допустимая ширина непродолжительного раскрытия (метал. арматура)"
        Me.mksewji.Text = "0.3 (мм) - Допустимая ширина продолжительного раскрытия (метал. арматура)"
        Me.kprklkf1.Text = "1.15 - Коэффициент (усредненный) приведения расчетных нагрузок к нормативным К"
        Me._kprklkf_2.Text = "Ограничение ls <= 40*ds и ls <= 40см"
        Me.kprklkf.SetIndex(Me._kprklkf_2, CType(2, Short))
        Me._kprklkf_3.Text = "0.5 (мм) - Допустимая ширина непродолжительного раскрытия (неметал. арматура)"
        Me.kprklkf.SetIndex(Me._kprklkf_3, CType(3, Short))
        Me._kprklkf_4.Text = "0.3 (мм) - Допустимая ширина продолжительного раскрытия (неметал. арматура)"
        Me.kprklkf.SetIndex(Me._kprklkf_4, CType(4, Short))
        Me.mn_progib1.Text = "Прогиб"
        Me.mn_progib1.Visible = False
        Me.mn_progib1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.erfref, Me.fdwef, Me.edwed, Me.f120, Me.f150, Me.f200, Me.f250, Me.f300, Me.f400, Me.f500, Me.fzad, Me.jyjyt, Me.fzad1})
        Me.erfref.Text = "Прогиб ограничен технологическими или конструктивными требованиями"
        Me.erfref.Checked = True
        Me.fdwef.Text = "Прогиб ограничен эстетико-психологическими требованиями"
        Me.f120.Text = "L/120"
        Me.f150.Text = "L/150"
        Me.f200.Text = "L/200"
        Me.f200.Checked = True
        Me.f250.Text = "L/250"
        Me.f300.Text = "L/300"
        Me.f400.Text = "L/400"
        Me.f500.Text = "L/500"
        Me.fzad.Text = "Заданный прогиб"
        Me.fzad1.Text = "20.0 (мм) - Заданный прогиб"
        Me.dsf.Text = "Среда"
        Me.dsf.Visible = False
        Me.dsf.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._rt1_0, Me._rt1_1, Me._rt1_2, Me._rt1_3, Me._rt1_4, Me.rtyjju, Me.fot75, Me.fot50, Me.fot40})
        Me._rt1_0.Text = "Защитный слой: в закрытых помещениях при нормальной и пониженной влажности (20 мм)"
        Me._rt1_0.Checked = True
        Me.rt1.SetIndex(Me._rt1_0, CType(0, Short))
        Me._rt1_1.Text = "Защитный слой: в закрытых помещениях при повышенной влажности (25 мм)"
        Me.rt1.SetIndex(Me._rt1_1, CType(1, Short))
        Me._rt1_2.Text = "Защитный слой: на открытом воздухе (30 мм)"
        Me.rt1.SetIndex(Me._rt1_2, CType(2, Short))
        Me._rt1_3.Text = "Защитный слой: в грунте, в фундаментах при наличии бетонной подготовки (40 мм)"
        Me.rt1.SetIndex(Me._rt1_3, CType(3, Short))
        Me._rt1_4.Text = "Защитный слой: в фундаментах при отсутствии бетонной подготовки (70 мм)"
        Me.rt1.SetIndex(Me._rt1_4, CType(4, Short))
        Me.fot75.Text = "Влажность воздуха окружающей среды выше 75%"
        Me.fot75.Enabled = False
        Me.fot50.Text = "Влажность воздуха окружающей среды 40-75%"
        Me.fot50.Checked = True
        Me.fot50.Enabled = False
        Me.fot40.Text = "Влажность воздуха окружающей среды ниже 40%"
        Me.fot40.Enabled = False
        Me.mnuplt.Text = "Плиты"
        Me.mnuplt.Visible = False
        Me.mnuspravka1.Text = "Справка"
        Me.mnuspravka1.Visible = False
        Me.mnuspravka1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuspravka_1, Me._mnuspravka_2, Me.mnuspravka2, Me._mnuspravka3_4, Me._mnuspravka3_5, Me.mnuspravka4, Me.m_spravk15})
        Me._mnuspravka_1.Text = "СП 63.13330"
        Me.mnuspravka.SetIndex(Me._mnuspravka_1, CType(1, Short))
        Me._mnuspravka_2.Text = "Руководство пользователя"
        Me.mnuspravka.SetIndex(Me._mnuspravka_2, CType(2, Short))
        Me._mnuspravka3_4.Text = "О программе"
        Me.mnuspravka3.SetIndex(Me._mnuspravka3_4, CType(4, Short))
        Me._mnuspravka3_5.Text = "Сайт программы"
        Me.mnuspravka3.SetIndex(Me._mnuspravka3_5, CType(5, Short))
        Me.m_spravk15.Text = "Справка"
        Me.kl.Text = "Ключ"
        '
        'Frame5: section sizes, bar axis and clear covers, concrete and steel (Text1 0-2, 15, 20-23, 25, 30, 35; Combo2-5)
        '
        Me.Frame5.Controls.Add(Me._Label1_0)
        Me.Frame5.Controls.Add(Me._Text1_0)
        Me.Frame5.Controls.Add(Me._Label2_0)
        Me.Frame5.Controls.Add(Me._Text1_1)
        Me.Frame5.Controls.Add(Me._Label3_0)
        Me.Frame5.Controls.Add(Me._Text1_2)
        Me.Frame5.Controls.Add(Me._Label1_1)
        Me.Frame5.Controls.Add(Me._Text1_15)
        Me.Frame5.Controls.Add(Me._Label1_3)
        Me.Frame5.Controls.Add(Me._Text1_23)
        Me.Frame5.Controls.Add(Me._Label1_2)
        Me.Frame5.Controls.Add(Me._Text1_22)
        Me.Frame5.Controls.Add(Me._Command9_2)
        Me.Frame5.Controls.Add(Me._Command9_13)
        Me.Frame5.Controls.Add(Me._Label3_5)
        Me.Frame5.Controls.Add(Me._Text1_20)
        Me.Frame5.Controls.Add(Me._Label3_6)
        Me.Frame5.Controls.Add(Me._Text1_25)
        Me.Frame5.Controls.Add(Me._Label6_0)
        Me.Frame5.Controls.Add(Me._Text1_30)
        Me.Frame5.Controls.Add(Me._Label6_1)
        Me.Frame5.Controls.Add(Me._Text1_35)
        Me.Frame5.Controls.Add(Me._Label6_2)
        Me.Frame5.Controls.Add(Me._Label3_13)
        Me.Frame5.Controls.Add(Me._Text1_5)
        Me.Frame5.Controls.Add(Me._Label3_14)
        Me.Frame5.Controls.Add(Me._Text1_6)
        Me.Frame5.Controls.Add(Me._Label3_22)
        Me.Frame5.Controls.Add(Me.Text20)
        Me.Frame5.Controls.Add(Me._Label3_25)
        Me.Frame5.Controls.Add(Me.Text21)
        Me.Frame5.Controls.Add(Me._Label3_26)
        Me.Frame5.Controls.Add(Me.Text22)
        Me.Frame5.Controls.Add(Me._Label3_15)
        Me.Frame5.Controls.Add(Me.Combo2)
        Me.Frame5.Controls.Add(Me._Label3_27)
        Me.Frame5.Controls.Add(Me.Combo3)
        Me.Frame5.Controls.Add(Me._Label3_30)
        Me.Frame5.Controls.Add(Me.Combo4)
        Me.Frame5.Controls.Add(Me._Label3_31)
        Me.Frame5.Controls.Add(Me.Combo5)
        Me.Frame5.Controls.Add(Me._Label3_8)
        Me.Frame5.Controls.Add(Me.Option1)
        Me.Frame5.Controls.Add(Me.Option2)
        Me.Frame5.Controls.Add(Me._Text1_13)
        Me.Frame5.Controls.Add(Me._Label3_9)
        Me.Frame5.Controls.Add(Me._Label3_1)
        Me.Frame5.Controls.Add(Me.Command4)
        Me.Frame5.Controls.Add(Me.Text11)
        Me.Frame5.Controls.Add(Me.Text12)
        Me.Frame5.Controls.Add(Me._Text1_18)
        Me.Frame5.Controls.Add(Me._Text1_19)
        Me.Frame5.Location = New System.Drawing.Point(4, 26)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(640, 156)
        Me.Frame5.Text = "Исходные данные"
        Me.Frame5.Enabled = False
        Me._Label1_0.Location = New System.Drawing.Point(6, 17)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.Size = New System.Drawing.Size(52, 16)
        Me._Label1_0.Text = "h (м):"
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Text1_0.Location = New System.Drawing.Point(58, 14)
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.Size = New System.Drawing.Size(54, 20)
        Me._Text1_0.Text = "0.3"
        Me.Text1.SetIndex(Me._Text1_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(6, 39)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.Size = New System.Drawing.Size(52, 16)
        Me._Label2_0.Text = "b (м):"
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Text1_1.Location = New System.Drawing.Point(58, 36)
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.Size = New System.Drawing.Size(54, 20)
        Me._Text1_1.Text = "0.2"
        Me.Text1.SetIndex(Me._Text1_1, CType(1, Short))
        Me._Label3_0.Location = New System.Drawing.Point(6, 61)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.Size = New System.Drawing.Size(52, 16)
        Me._Label3_0.Text = "L (м):"
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me._Text1_2.Location = New System.Drawing.Point(58, 58)
        Me._Text1_2.Name = "_Text1_2"
        Me._Text1_2.Size = New System.Drawing.Size(54, 20)
        Me._Text1_2.Text = "3"
        Me.Text1.SetIndex(Me._Text1_2, CType(2, Short))
        Me._Label1_1.Location = New System.Drawing.Point(6, 83)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.Size = New System.Drawing.Size(52, 16)
        Me._Label1_1.Text = "b(м) :"
        Me._Label1_1.Visible = False
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Text1_15.Location = New System.Drawing.Point(58, 80)
        Me._Text1_15.Name = "_Text1_15"
        Me._Text1_15.Size = New System.Drawing.Size(54, 20)
        Me._Text1_15.Text = "0"
        Me._Text1_15.Visible = False
        Me.Text1.SetIndex(Me._Text1_15, CType(15, Short))
        Me._Label1_3.Location = New System.Drawing.Point(6, 105)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.Size = New System.Drawing.Size(52, 16)
        Me._Label1_3.Text = "h' (м):"
        Me._Label1_3.Visible = False
        Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
        Me._Text1_23.Location = New System.Drawing.Point(58, 102)
        Me._Text1_23.Name = "_Text1_23"
        Me._Text1_23.Size = New System.Drawing.Size(54, 20)
        Me._Text1_23.Text = "0"
        Me._Text1_23.Visible = False
        Me.Text1.SetIndex(Me._Text1_23, CType(23, Short))
        Me._Label1_2.Location = New System.Drawing.Point(6, 127)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.Size = New System.Drawing.Size(52, 16)
        Me._Label1_2.Text = "h1 (м):"
        Me._Label1_2.Visible = False
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Text1_22.Location = New System.Drawing.Point(58, 124)
        Me._Text1_22.Name = "_Text1_22"
        Me._Text1_22.Size = New System.Drawing.Size(54, 20)
        Me._Text1_22.Text = "0"
        Me._Text1_22.Visible = False
        Me.Text1.SetIndex(Me._Text1_22, CType(22, Short))
        Me._Command9_2.Location = New System.Drawing.Point(108, 57)
        Me._Command9_2.Name = "_Command9_2"
        Me._Command9_2.Size = New System.Drawing.Size(24, 22)
        Me._Command9_2.Text = "?"
        Me.Command9.SetIndex(Me._Command9_2, CType(2, Short))
        Me._Command9_13.Location = New System.Drawing.Point(134, 57)
        Me._Command9_13.Name = "_Command9_13"
        Me._Command9_13.Size = New System.Drawing.Size(30, 22)
        Me._Command9_13.Text = "..."
        Me._Command9_13.Visible = False
        Me.Command9.SetIndex(Me._Command9_13, CType(13, Short))
        Me._Label3_5.Location = New System.Drawing.Point(170, 17)
        Me._Label3_5.Name = "_Label3_5"
        Me._Label3_5.Size = New System.Drawing.Size(60, 16)
        Me._Label3_5.Text = "a (см):"
        Me.Label3.SetIndex(Me._Label3_5, CType(5, Short))
        Me._Text1_20.Location = New System.Drawing.Point(230, 14)
        Me._Text1_20.Name = "_Text1_20"
        Me._Text1_20.Size = New System.Drawing.Size(44, 20)
        Me._Text1_20.Text = "4"
        Me.Text1.SetIndex(Me._Text1_20, CType(20, Short))
        Me._Label3_6.Location = New System.Drawing.Point(170, 39)
        Me._Label3_6.Name = "_Label3_6"
        Me._Label3_6.Size = New System.Drawing.Size(60, 16)
        Me._Label3_6.Text = "a' (см):"
        Me.Label3.SetIndex(Me._Label3_6, CType(6, Short))
        Me._Text1_25.Location = New System.Drawing.Point(230, 36)
        Me._Text1_25.Name = "_Text1_25"
        Me._Text1_25.Size = New System.Drawing.Size(44, 20)
        Me._Text1_25.Text = "4"
        Me.Text1.SetIndex(Me._Text1_25, CType(25, Short))
        Me._Label6_0.Location = New System.Drawing.Point(170, 61)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.Size = New System.Drawing.Size(60, 16)
        Me._Label6_0.Text = "a0 (см):"
        Me.Label6.SetIndex(Me._Label6_0, CType(0, Short))
        Me._Text1_30.Location = New System.Drawing.Point(230, 58)
        Me._Text1_30.Name = "_Text1_30"
        Me._Text1_30.Size = New System.Drawing.Size(44, 20)
        Me._Text1_30.Text = "-"
        Me._Text1_30.ReadOnly = True
        Me._Text1_30.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.SetIndex(Me._Text1_30, CType(30, Short))
        Me._Label6_1.Location = New System.Drawing.Point(170, 83)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.Size = New System.Drawing.Size(60, 16)
        Me._Label6_1.Text = "a0' (см):"
        Me.Label6.SetIndex(Me._Label6_1, CType(1, Short))
        Me._Text1_35.Location = New System.Drawing.Point(230, 80)
        Me._Text1_35.Name = "_Text1_35"
        Me._Text1_35.Size = New System.Drawing.Size(44, 20)
        Me._Text1_35.Text = "-"
        Me._Text1_35.ReadOnly = True
        Me._Text1_35.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.SetIndex(Me._Text1_35, CType(35, Short))
        Me._Label6_2.Location = New System.Drawing.Point(170, 105)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.Size = New System.Drawing.Size(108, 16)
        Me._Label6_2.Text = "(a0 - до грани)"
        Me.Label6.SetIndex(Me._Label6_2, CType(2, Short))
        Me._Label3_13.Location = New System.Drawing.Point(282, 17)
        Me._Label3_13.Name = "_Label3_13"
        Me._Label3_13.Size = New System.Drawing.Size(56, 16)
        Me._Label3_13.Text = "Rb:"
        Me.Label3.SetIndex(Me._Label3_13, CType(13, Short))
        Me._Text1_5.Location = New System.Drawing.Point(338, 14)
        Me._Text1_5.Name = "_Text1_5"
        Me._Text1_5.Size = New System.Drawing.Size(64, 20)
        Me._Text1_5.Text = "148"
        Me._Text1_5.ReadOnly = True
        Me.Text1.SetIndex(Me._Text1_5, CType(5, Short))
        Me._Label3_14.Location = New System.Drawing.Point(282, 39)
        Me._Label3_14.Name = "_Label3_14"
        Me._Label3_14.Size = New System.Drawing.Size(56, 16)
        Me._Label3_14.Text = "Rbt:"
        Me.Label3.SetIndex(Me._Label3_14, CType(14, Short))
        Me._Text1_6.Location = New System.Drawing.Point(338, 36)
        Me._Text1_6.Name = "_Text1_6"
        Me._Text1_6.Size = New System.Drawing.Size(64, 20)
        Me._Text1_6.Text = "10.7"
        Me._Text1_6.ReadOnly = True
        Me.Text1.SetIndex(Me._Text1_6, CType(6, Short))
        Me._Label3_22.Location = New System.Drawing.Point(282, 61)
        Me._Label3_22.Name = "_Label3_22"
        Me._Label3_22.Size = New System.Drawing.Size(56, 16)
        Me._Label3_22.Text = "Eb:"
        Me.Label3.SetIndex(Me._Label3_22, CType(22, Short))
        Me.Text20.Location = New System.Drawing.Point(338, 58)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(64, 20)
        Me.Text20.Text = "306000"
        Me.Text20.ReadOnly = True
        Me._Label3_25.Location = New System.Drawing.Point(282, 83)
        Me._Label3_25.Name = "_Label3_25"
        Me._Label3_25.Size = New System.Drawing.Size(56, 16)
        Me._Label3_25.Text = "Rbt,ser:"
        Me.Label3.SetIndex(Me._Label3_25, CType(25, Short))
        Me.Text21.Location = New System.Drawing.Point(338, 80)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(64, 20)
        Me.Text21.Text = "15.8"
        Me.Text21.ReadOnly = True
        Me._Label3_26.Location = New System.Drawing.Point(282, 105)
        Me._Label3_26.Name = "_Label3_26"
        Me._Label3_26.Size = New System.Drawing.Size(56, 16)
        Me._Label3_26.Text = "Rb,ser:"
        Me.Label3.SetIndex(Me._Label3_26, CType(26, Short))
        Me.Text22.Location = New System.Drawing.Point(338, 102)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(64, 20)
        Me.Text22.Text = "188"
        Me.Text22.ReadOnly = True
        Me._Label3_15.Location = New System.Drawing.Point(408, 17)
        Me._Label3_15.Name = "_Label3_15"
        Me._Label3_15.Size = New System.Drawing.Size(48, 16)
        Me._Label3_15.Text = "Rs:"
        Me.Label3.SetIndex(Me._Label3_15, CType(15, Short))
        'The steel lists keep one order: the crack width takes the smooth bars (A-I, A240) at 0 and 5
        Me.Combo2.Items.AddRange(New Object() {"2250 (A-I)", "3550 (A-III6-8)", "3650 (A-III10-40)", "3550 (A400)", "2750 (A300)", "2150 (A240)", "4450 (A500)", "4250 (B500)", "5300 (A600)", "7100 (A800)", "8450 (A1000)"})
        Me.Combo2.Location = New System.Drawing.Point(456, 14)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(124, 21)
        Me.Combo2.Text = "3550 (A400)"
        Me._Label3_27.Location = New System.Drawing.Point(408, 39)
        Me._Label3_27.Name = "_Label3_27"
        Me._Label3_27.Size = New System.Drawing.Size(48, 16)
        Me._Label3_27.Text = "Rsc:"
        Me.Label3.SetIndex(Me._Label3_27, CType(27, Short))
        Me.Combo3.Items.AddRange(New Object() {"2250 (A-I)", "3550 (A-III6-8)", "3650 (A-III10-40)", "3550 (A400)", "2750 (A300)", "2150 (A240)", "4450 (A500)", "4250 (B500)"})
        Me.Combo3.Location = New System.Drawing.Point(456, 36)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(124, 21)
        Me.Combo3.Text = "3550 (A400)"
        Me._Label3_30.Location = New System.Drawing.Point(408, 61)
        Me._Label3_30.Name = "_Label3_30"
        Me._Label3_30.Size = New System.Drawing.Size(48, 16)
        Me._Label3_30.Text = "Rsw:"
        Me.Label3.SetIndex(Me._Label3_30, CType(30, Short))
        Me.Combo4.Items.AddRange(New Object() {"1750 (A-I)", "2850 (A-III6-8)", "2900 (A-III10-40)", "1750 (A240)", "2200 (A300)", "2850 (A400)", "3050 (A500)", "3050 (B500)"})
        Me.Combo4.Location = New System.Drawing.Point(456, 58)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.Size = New System.Drawing.Size(124, 21)
        Me.Combo4.Text = "1750 (A240)"
        Me._Label3_31.Location = New System.Drawing.Point(408, 83)
        Me._Label3_31.Name = "_Label3_31"
        Me._Label3_31.Size = New System.Drawing.Size(48, 16)
        Me._Label3_31.Text = "Rs,ser:"
        Me.Label3.SetIndex(Me._Label3_31, CType(31, Short))
        Me.Combo5.Items.AddRange(New Object() {"2400 (A-I)", "4000 (A-III6-8)", "4000 (A-III10-40)", "4100 (A400)", "3050 (A300)", "2450 (A240)", "5100 (A500)", "5100 (B500)", "6100 (A600)", "8150 (A800)", "10200 (A1000)"})
        Me.Combo5.Location = New System.Drawing.Point(456, 80)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.Size = New System.Drawing.Size(124, 21)
        Me.Combo5.Text = "4100 (A400)"
        Me._Label3_8.Location = New System.Drawing.Point(408, 105)
        Me._Label3_8.Name = "_Label3_8"
        Me._Label3_8.Size = New System.Drawing.Size(48, 16)
        Me._Label3_8.Text = "Хомуты:"
        Me.Label3.SetIndex(Me._Label3_8, CType(8, Short))
        Me.Option1.Location = New System.Drawing.Point(456, 102)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(46, 20)
        Me.Option1.Text = "A-I"
        Me.Option1.Checked = True
        Me.Option2.Location = New System.Drawing.Point(502, 102)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(56, 20)
        Me.Option2.Text = "A-III"
        Me._Text1_13.Location = New System.Drawing.Point(560, 102)
        Me._Text1_13.Name = "_Text1_13"
        Me._Text1_13.Size = New System.Drawing.Size(48, 20)
        Me._Text1_13.Text = "1800"
        Me.Text1.SetIndex(Me._Text1_13, CType(13, Short))
        Me._Label3_9.Location = New System.Drawing.Point(282, 127)
        Me._Label3_9.Name = "_Label3_9"
        Me._Label3_9.Size = New System.Drawing.Size(120, 16)
        Me._Label3_9.Text = "Бетон: кг/см2"
        Me.Label3.SetIndex(Me._Label3_9, CType(9, Short))
        Me._Label3_1.Location = New System.Drawing.Point(408, 127)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.Size = New System.Drawing.Size(170, 16)
        Me._Label3_1.Text = "Арматура: кг/см2"
        Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
        Me.Command4.Location = New System.Drawing.Point(584, 13)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(52, 23)
        Me.Command4.Text = "Балка"
        Me.Text11.Name = "Text11"
        Me.Text11.Visible = False
        Me.Text12.Name = "Text12"
        Me.Text12.Visible = False
        Me._Text1_18.Name = "_Text1_18"
        Me._Text1_18.Visible = False
        Me.Text1.SetIndex(Me._Text1_18, CType(18, Short))
        Me._Text1_19.Name = "_Text1_19"
        Me._Text1_19.Visible = False
        Me.Text1.SetIndex(Me._Text1_19, CType(19, Short))
        '
        'Frame8(0): the section shape; Frame8(1) holds Toolbar4 (items counted from 1, item 0 is a separator)
        '
        Me._Frame8_0.Controls.Add(Me._Frame8_1)
        Me._Frame8_0.Controls.Add(Me.Image6)
        Me._Frame8_0.Controls.Add(Me._Combo1_1)
        Me._Frame8_0.Location = New System.Drawing.Point(4, 184)
        Me._Frame8_0.Name = "_Frame8_0"
        Me._Frame8_0.Size = New System.Drawing.Size(160, 130)
        Me._Frame8_0.Text = "Сечение"
        Me.Frame8.SetIndex(Me._Frame8_0, CType(0, Short))
        Me.Image6.Location = New System.Drawing.Point(4, 48)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(152, 54)
        Me.Image6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me._Combo1_1.Location = New System.Drawing.Point(4, 104)
        Me._Combo1_1.Name = "_Combo1_1"
        Me._Combo1_1.Size = New System.Drawing.Size(152, 21)
        Me.Combo1.SetIndex(Me._Combo1_1, CType(1, Short))
        '
        '_Frame8_1
        '
        Me._Frame8_1.Controls.Add(Me.Toolbar4)
        Me._Frame8_1.Location = New System.Drawing.Point(4, 12)
        Me._Frame8_1.Name = "_Frame8_1"
        Me._Frame8_1.Size = New System.Drawing.Size(152, 34)
        Me._Frame8_1.Enabled = False
        Me.Frame8.SetIndex(Me._Frame8_1, CType(1, Short))
        Me.Toolbar4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me._Toolbar4_Button1, Me._Toolbar4_Button2, Me._Toolbar4_Button3, Me._Toolbar4_Button4})
        Me.Toolbar4.Name = "Toolbar4"
        Me.Toolbar4.Enabled = False
        Me.ToolStripSeparator4.Visible = False
        Me._Toolbar4_Button1.Text = "П"
        Me._Toolbar4_Button1.Checked = True
        Me._Toolbar4_Button1.ToolTipText = "Прямоугольное сечение"
        Me._Toolbar4_Button1.CheckOnClick = True
        Me._Toolbar4_Button2.Text = "I"
        Me._Toolbar4_Button2.ToolTipText = "Двутавровое сечение"
        Me._Toolbar4_Button2.CheckOnClick = True
        Me._Toolbar4_Button3.Text = "T"
        Me._Toolbar4_Button3.ToolTipText = "Тавровое сечение (полка сверху)"
        Me._Toolbar4_Button3.CheckOnClick = True
        Me._Toolbar4_Button4.Text = "⊥"
        Me._Toolbar4_Button4.ToolTipText = "Тавровое сечение (полка снизу)"
        Me._Toolbar4_Button4.CheckOnClick = True
        '
        'Frame3: the given forces M, Q, q or c/Q1, N with their long-term shares
        '
        Me.Frame3.Controls.Add(Me._Label3_10)
        Me.Frame3.Controls.Add(Me._Text1_17)
        Me.Frame3.Controls.Add(Me._Label3_3)
        Me.Frame3.Controls.Add(Me._Text1_16)
        Me.Frame3.Controls.Add(Me._Label3_7)
        Me.Frame3.Controls.Add(Me._Text1_8)
        Me.Frame3.Controls.Add(Me._Label3_23)
        Me.Frame3.Controls.Add(Me._Text1_9)
        Me.Frame3.Controls.Add(Me._Label3_28)
        Me.Frame3.Controls.Add(Me._Text1_28)
        Me.Frame3.Controls.Add(Me._Label3_4)
        Me.Frame3.Controls.Add(Me._Text1_26)
        Me.Frame3.Controls.Add(Me._Label3_24)
        Me.Frame3.Controls.Add(Me._Text1_27)
        Me.Frame3.Controls.Add(Me._Label3_11)
        Me.Frame3.Controls.Add(Me._Text1_10)
        Me.Frame3.Controls.Add(Me._Op6_0)
        Me.Frame3.Controls.Add(Me._Op6_1)
        Me.Frame3.Controls.Add(Me.Command1)
        Me.Frame3.Controls.Add(Me.Text13)
        Me.Frame3.Location = New System.Drawing.Point(168, 184)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(236, 130)
        Me.Frame3.Text = "Усилия"
        Me.Frame3.Enabled = False
        Me._Label3_10.Location = New System.Drawing.Point(4, 17)
        Me._Label3_10.Name = "_Label3_10"
        Me._Label3_10.Size = New System.Drawing.Size(62, 16)
        Me._Label3_10.Text = "M (кг*см):"
        Me.Label3.SetIndex(Me._Label3_10, CType(10, Short))
        Me._Text1_17.Location = New System.Drawing.Point(66, 14)
        Me._Text1_17.Name = "_Text1_17"
        Me._Text1_17.Size = New System.Drawing.Size(58, 20)
        Me._Text1_17.Text = "500000"
        Me.Text1.SetIndex(Me._Text1_17, CType(17, Short))
        Me._Label3_3.Location = New System.Drawing.Point(4, 39)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.Size = New System.Drawing.Size(62, 16)
        Me._Label3_3.Text = "Q (кг):"
        Me.Label3.SetIndex(Me._Label3_3, CType(3, Short))
        Me._Text1_16.Location = New System.Drawing.Point(66, 36)
        Me._Text1_16.Name = "_Text1_16"
        Me._Text1_16.Size = New System.Drawing.Size(58, 20)
        Me._Text1_16.Text = "5000"
        Me.Text1.SetIndex(Me._Text1_16, CType(16, Short))
        Me._Label3_7.Location = New System.Drawing.Point(4, 83)
        Me._Label3_7.Name = "_Label3_7"
        Me._Label3_7.Size = New System.Drawing.Size(62, 16)
        Me._Label3_7.Text = "N (т):"
        Me.Label3.SetIndex(Me._Label3_7, CType(7, Short))
        Me._Text1_8.Location = New System.Drawing.Point(66, 80)
        Me._Text1_8.Name = "_Text1_8"
        Me._Text1_8.Size = New System.Drawing.Size(58, 20)
        Me._Text1_8.Text = "0"
        Me.Text1.SetIndex(Me._Text1_8, CType(8, Short))
        Me._Label3_23.Location = New System.Drawing.Point(4, 105)
        Me._Label3_23.Name = "_Label3_23"
        Me._Label3_23.Size = New System.Drawing.Size(62, 16)
        Me._Label3_23.Text = "Крд:"
        Me.Label3.SetIndex(Me._Label3_23, CType(23, Short))
        Me._Text1_9.Location = New System.Drawing.Point(66, 102)
        Me._Text1_9.Name = "_Text1_9"
        Me._Text1_9.Size = New System.Drawing.Size(58, 20)
        Me._Text1_9.Text = "1"
        Me.Text1.SetIndex(Me._Text1_9, CType(9, Short))
        Me._Label3_28.Location = New System.Drawing.Point(126, 17)
        Me._Label3_28.Name = "_Label3_28"
        Me._Label3_28.Size = New System.Drawing.Size(62, 16)
        Me._Label3_28.Text = "Кдл:"
        Me.Label3.SetIndex(Me._Label3_28, CType(28, Short))
        Me._Text1_28.Location = New System.Drawing.Point(188, 14)
        Me._Text1_28.Name = "_Text1_28"
        Me._Text1_28.Size = New System.Drawing.Size(44, 20)
        Me._Text1_28.Text = "1"
        Me.Text1.SetIndex(Me._Text1_28, CType(28, Short))
        Me._Label3_4.Location = New System.Drawing.Point(126, 39)
        Me._Label3_4.Name = "_Label3_4"
        Me._Label3_4.Size = New System.Drawing.Size(62, 16)
        Me._Label3_4.Text = "Qh0 (кг):"
        Me.Label3.SetIndex(Me._Label3_4, CType(4, Short))
        Me._Text1_26.Location = New System.Drawing.Point(188, 36)
        Me._Text1_26.Name = "_Text1_26"
        Me._Text1_26.Size = New System.Drawing.Size(44, 20)
        Me._Text1_26.Text = "5000"
        Me.Text1.SetIndex(Me._Text1_26, CType(26, Short))
        Me._Label3_24.Location = New System.Drawing.Point(126, 61)
        Me._Label3_24.Name = "_Label3_24"
        Me._Label3_24.Size = New System.Drawing.Size(62, 16)
        Me._Label3_24.Text = "   q(кг/м):"
        Me.Label3.SetIndex(Me._Label3_24, CType(24, Short))
        Me._Text1_27.Location = New System.Drawing.Point(188, 58)
        Me._Text1_27.Name = "_Text1_27"
        Me._Text1_27.Size = New System.Drawing.Size(44, 20)
        Me._Text1_27.Text = "0"
        Me.ToolTip1.SetToolTip(Me._Text1_27, "Значение распределенной нагрузки")
        Me.Text1.SetIndex(Me._Text1_27, CType(27, Short))
        Me._Label3_11.Location = New System.Drawing.Point(126, 83)
        Me._Label3_11.Name = "_Label3_11"
        Me._Label3_11.Size = New System.Drawing.Size(62, 16)
        Me._Label3_11.Text = "Кдл:"
        Me.Label3.SetIndex(Me._Label3_11, CType(11, Short))
        Me._Text1_10.Location = New System.Drawing.Point(188, 80)
        Me._Text1_10.Name = "_Text1_10"
        Me._Text1_10.Size = New System.Drawing.Size(44, 20)
        Me._Text1_10.Text = "1"
        Me.Text1.SetIndex(Me._Text1_10, CType(10, Short))
        Me._Op6_0.Location = New System.Drawing.Point(4, 58)
        Me._Op6_0.Name = "_Op6_0"
        Me._Op6_0.Size = New System.Drawing.Size(56, 20)
        Me._Op6_0.Text = "c/Q1"
        Me.Op6.SetIndex(Me._Op6_0, CType(0, Short))
        Me._Op6_1.Location = New System.Drawing.Point(62, 58)
        Me._Op6_1.Name = "_Op6_1"
        Me._Op6_1.Size = New System.Drawing.Size(56, 20)
        Me._Op6_1.Text = "q"
        Me._Op6_1.Checked = True
        Me.Op6.SetIndex(Me._Op6_1, CType(1, Short))
        Me.Command1.Location = New System.Drawing.Point(126, 101)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(106, 23)
        Me.Command1.Text = "Нагрузки"
        Me.Text13.Name = "Text13"
        Me.Text13.Visible = False
        '
        'Frame6(0): the results (Text8 utilisation, Text23/24 cracks, Text25 deflection, Text29 fire)
        '
        Me._Frame6_0.Controls.Add(Me._Text8_0)
        Me._Frame6_0.Controls.Add(Me._Text8_1)
        Me._Frame6_0.Controls.Add(Me._Text8_2)
        Me._Frame6_0.Controls.Add(Me._Text8_3)
        Me._Frame6_0.Controls.Add(Me._Text8_4)
        Me._Frame6_0.Controls.Add(Me.Text23)
        Me._Frame6_0.Controls.Add(Me.Text24)
        Me._Frame6_0.Controls.Add(Me.Text25)
        Me._Frame6_0.Controls.Add(Me.Text29)
        Me._Frame6_0.Controls.Add(Me.Label17)
        Me._Frame6_0.Controls.Add(Me._Text26_0)
        Me._Frame6_0.Controls.Add(Me.Pb1)
        Me._Frame6_0.Location = New System.Drawing.Point(408, 184)
        Me._Frame6_0.Name = "_Frame6_0"
        Me._Frame6_0.Size = New System.Drawing.Size(236, 130)
        Me._Frame6_0.Text = "Результаты"
        Me.Frame6.SetIndex(Me._Frame6_0, CType(0, Short))
        Me._Text8_0.Location = New System.Drawing.Point(4, 14)
        Me._Text8_0.Name = "_Text8_0"
        Me._Text8_0.Size = New System.Drawing.Size(112, 20)
        Me._Text8_0.Text = "---"
        Me._Text8_0.ReadOnly = True
        Me.Text8.SetIndex(Me._Text8_0, CType(0, Short))
        Me._Text8_1.Location = New System.Drawing.Point(4, 36)
        Me._Text8_1.Name = "_Text8_1"
        Me._Text8_1.Size = New System.Drawing.Size(112, 20)
        Me._Text8_1.Text = "---"
        Me._Text8_1.ReadOnly = True
        Me.Text8.SetIndex(Me._Text8_1, CType(1, Short))
        Me._Text8_2.Location = New System.Drawing.Point(4, 58)
        Me._Text8_2.Name = "_Text8_2"
        Me._Text8_2.Size = New System.Drawing.Size(112, 20)
        Me._Text8_2.Text = "---"
        Me._Text8_2.ReadOnly = True
        Me.Text8.SetIndex(Me._Text8_2, CType(2, Short))
        Me._Text8_3.Location = New System.Drawing.Point(4, 80)
        Me._Text8_3.Name = "_Text8_3"
        Me._Text8_3.Size = New System.Drawing.Size(112, 20)
        Me._Text8_3.Text = "---"
        Me._Text8_3.ReadOnly = True
        Me.Text8.SetIndex(Me._Text8_3, CType(3, Short))
        Me._Text8_4.Location = New System.Drawing.Point(4, 102)
        Me._Text8_4.Name = "_Text8_4"
        Me._Text8_4.Size = New System.Drawing.Size(112, 20)
        Me._Text8_4.Text = "---"
        Me._Text8_4.ReadOnly = True
        Me.Text8.SetIndex(Me._Text8_4, CType(4, Short))
        Me.Text23.Location = New System.Drawing.Point(120, 14)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(112, 20)
        Me.Text23.Text = "---"
        Me.Text23.ReadOnly = True
        Me.Text23.Visible = False
        Me.Text24.Location = New System.Drawing.Point(120, 36)
        Me.Text24.Name = "Text24"
        Me.Text24.Size = New System.Drawing.Size(112, 20)
        Me.Text24.Text = "---"
        Me.Text24.ReadOnly = True
        Me.Text24.Visible = False
        Me.Text25.Location = New System.Drawing.Point(120, 58)
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(112, 20)
        Me.Text25.Text = "---"
        Me.Text25.ReadOnly = True
        Me.Text29.Location = New System.Drawing.Point(120, 80)
        Me.Text29.Name = "Text29"
        Me.Text29.Size = New System.Drawing.Size(112, 20)
        Me.Text29.Text = "---"
        Me.Text29.ReadOnly = True
        Me.Label17.Location = New System.Drawing.Point(120, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 42)
        Me.Label17.Text = "Расчет по трещинам не выполняется"
        Me._Text26_0.Location = New System.Drawing.Point(120, 102)
        Me._Text26_0.Name = "_Text26_0"
        Me._Text26_0.Size = New System.Drawing.Size(112, 20)
        Me._Text26_0.Text = "Учет прогиба"
        Me._Text26_0.Visible = False
        Me._Text26_0.ReadOnly = True
        Me.Text26.SetIndex(Me._Text26_0, CType(0, Short))
        Me.Pb1.Location = New System.Drawing.Point(4, 14)
        Me.Pb1.Name = "Pb1"
        Me.Pb1.Size = New System.Drawing.Size(228, 18)
        Me.Pb1.Visible = False
        '
        'Frame1: the section picture P1 and the Fm4 state slots Text7(0-36), which stay hidden
        '
        Me.Frame1.Controls.Add(Me.P1)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.Controls.Add(Me._Text7_40)
        Me.Frame1.Controls.Add(Me._Label3_34)
        Me.Frame1.Controls.Add(Me.Option4)
        Me.Frame1.Controls.Add(Me.Option5)
        Me.Frame1.Controls.Add(Me.Option6)
        Me.Frame1.Controls.Add(Me._Text7_0)
        Me.Frame1.Controls.Add(Me._Text7_1)
        Me.Frame1.Controls.Add(Me._Text7_2)
        Me.Frame1.Controls.Add(Me._Text7_3)
        Me.Frame1.Controls.Add(Me._Text7_4)
        Me.Frame1.Controls.Add(Me._Text7_5)
        Me.Frame1.Controls.Add(Me._Text7_6)
        Me.Frame1.Controls.Add(Me._Text7_7)
        Me.Frame1.Controls.Add(Me._Text7_8)
        Me.Frame1.Controls.Add(Me._Text7_9)
        Me.Frame1.Controls.Add(Me._Text7_10)
        Me.Frame1.Controls.Add(Me._Text7_11)
        Me.Frame1.Controls.Add(Me._Text7_12)
        Me.Frame1.Controls.Add(Me._Text7_13)
        Me.Frame1.Controls.Add(Me._Text7_14)
        Me.Frame1.Controls.Add(Me._Text7_15)
        Me.Frame1.Controls.Add(Me._Text7_16)
        Me.Frame1.Controls.Add(Me._Text7_17)
        Me.Frame1.Controls.Add(Me._Text7_18)
        Me.Frame1.Controls.Add(Me._Text7_19)
        Me.Frame1.Controls.Add(Me._Text7_20)
        Me.Frame1.Controls.Add(Me._Text7_21)
        Me.Frame1.Controls.Add(Me._Text7_22)
        Me.Frame1.Controls.Add(Me._Text7_23)
        Me.Frame1.Controls.Add(Me._Text7_24)
        Me.Frame1.Controls.Add(Me._Text7_25)
        Me.Frame1.Controls.Add(Me._Text7_26)
        Me.Frame1.Controls.Add(Me._Text7_27)
        Me.Frame1.Controls.Add(Me._Text7_28)
        Me.Frame1.Controls.Add(Me._Text7_29)
        Me.Frame1.Controls.Add(Me._Text7_30)
        Me.Frame1.Controls.Add(Me._Text7_31)
        Me.Frame1.Controls.Add(Me._Text7_32)
        Me.Frame1.Controls.Add(Me._Text7_33)
        Me.Frame1.Controls.Add(Me._Text7_34)
        Me.Frame1.Controls.Add(Me._Text7_35)
        Me.Frame1.Controls.Add(Me._Text7_36)
        Me.Frame1.Location = New System.Drawing.Point(4, 316)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(160, 332)
        Me.Frame1.Text = "Рисунок"
        Me.Frame1.Enabled = False
        Me.P1.Location = New System.Drawing.Point(4, 14)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(152, 236)
        Me.Image1.Location = New System.Drawing.Point(4, 14)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(152, 236)
        Me._Text7_40.Location = New System.Drawing.Point(4, 230)
        Me._Text7_40.Name = "_Text7_40"
        Me._Text7_40.Size = New System.Drawing.Size(152, 20)
        Me._Text7_40.Text = "Поперечные стержни не показаны"
        Me._Text7_40.Visible = False
        Me.Text7.SetIndex(Me._Text7_40, CType(40, Short))
        Me._Label3_34.Location = New System.Drawing.Point(4, 256)
        Me._Label3_34.Name = "_Label3_34"
        Me._Label3_34.Size = New System.Drawing.Size(152, 16)
        Me._Label3_34.Text = "Расчет на момент:"
        Me.Label3.SetIndex(Me._Label3_34, CType(34, Short))
        Me.Option4.Location = New System.Drawing.Point(4, 272)
        Me.Option4.Name = "Option4"
        Me.Option4.Size = New System.Drawing.Size(150, 18)
        Me.Option4.Text = "пролетный"
        Me.Option5.Location = New System.Drawing.Point(4, 290)
        Me.Option5.Name = "Option5"
        Me.Option5.Size = New System.Drawing.Size(150, 18)
        Me.Option5.Text = "итоговый"
        Me.Option6.Location = New System.Drawing.Point(4, 308)
        Me.Option6.Name = "Option6"
        Me.Option6.Size = New System.Drawing.Size(150, 18)
        Me.Option6.Text = "опорный"
        Me.Option6.Checked = True
        Me._Text7_0.Name = "_Text7_0"
        Me._Text7_0.Text = "0"
        Me._Text7_0.Visible = False
        Me.Text7.SetIndex(Me._Text7_0, CType(0, Short))
        Me._Text7_1.Name = "_Text7_1"
        Me._Text7_1.Text = "0"
        Me._Text7_1.Visible = False
        Me.Text7.SetIndex(Me._Text7_1, CType(1, Short))
        Me._Text7_2.Name = "_Text7_2"
        Me._Text7_2.Text = "0"
        Me._Text7_2.Visible = False
        Me.Text7.SetIndex(Me._Text7_2, CType(2, Short))
        Me._Text7_3.Name = "_Text7_3"
        Me._Text7_3.Text = "0"
        Me._Text7_3.Visible = False
        Me.Text7.SetIndex(Me._Text7_3, CType(3, Short))
        Me._Text7_4.Name = "_Text7_4"
        Me._Text7_4.Text = "0"
        Me._Text7_4.Visible = False
        Me.Text7.SetIndex(Me._Text7_4, CType(4, Short))
        Me._Text7_5.Name = "_Text7_5"
        Me._Text7_5.Text = "0"
        Me._Text7_5.Visible = False
        Me.Text7.SetIndex(Me._Text7_5, CType(5, Short))
        Me._Text7_6.Name = "_Text7_6"
        Me._Text7_6.Text = "5000"
        Me._Text7_6.Visible = False
        Me.Text7.SetIndex(Me._Text7_6, CType(6, Short))
        Me._Text7_7.Name = "_Text7_7"
        Me._Text7_7.Text = "0"
        Me._Text7_7.Visible = False
        Me.Text7.SetIndex(Me._Text7_7, CType(7, Short))
        Me._Text7_8.Name = "_Text7_8"
        Me._Text7_8.Text = "3000"
        Me._Text7_8.Visible = False
        Me.Text7.SetIndex(Me._Text7_8, CType(8, Short))
        Me._Text7_9.Name = "_Text7_9"
        Me._Text7_9.Text = "0"
        Me._Text7_9.Visible = False
        Me.Text7.SetIndex(Me._Text7_9, CType(9, Short))
        Me._Text7_10.Name = "_Text7_10"
        Me._Text7_10.Text = "0"
        Me._Text7_10.Visible = False
        Me.Text7.SetIndex(Me._Text7_10, CType(10, Short))
        Me._Text7_11.Name = "_Text7_11"
        Me._Text7_11.Text = "0"
        Me._Text7_11.Visible = False
        Me.Text7.SetIndex(Me._Text7_11, CType(11, Short))
        Me._Text7_12.Name = "_Text7_12"
        Me._Text7_12.Text = "0"
        Me._Text7_12.Visible = False
        Me.Text7.SetIndex(Me._Text7_12, CType(12, Short))
        Me._Text7_13.Name = "_Text7_13"
        Me._Text7_13.Text = "0"
        Me._Text7_13.Visible = False
        Me.Text7.SetIndex(Me._Text7_13, CType(13, Short))
        Me._Text7_14.Name = "_Text7_14"
        Me._Text7_14.Text = "0"
        Me._Text7_14.Visible = False
        Me.Text7.SetIndex(Me._Text7_14, CType(14, Short))
        Me._Text7_15.Name = "_Text7_15"
        Me._Text7_15.Text = "0"
        Me._Text7_15.Visible = False
        Me.Text7.SetIndex(Me._Text7_15, CType(15, Short))
        Me._Text7_16.Name = "_Text7_16"
        Me._Text7_16.Text = "0"
        Me._Text7_16.Visible = False
        Me.Text7.SetIndex(Me._Text7_16, CType(16, Short))
        Me._Text7_17.Name = "_Text7_17"
        Me._Text7_17.Text = "0"
        Me._Text7_17.Visible = False
        Me.Text7.SetIndex(Me._Text7_17, CType(17, Short))
        Me._Text7_18.Name = "_Text7_18"
        Me._Text7_18.Text = "0"
        Me._Text7_18.Visible = False
        Me.Text7.SetIndex(Me._Text7_18, CType(18, Short))
        Me._Text7_19.Name = "_Text7_19"
        Me._Text7_19.Text = "0"
        Me._Text7_19.Visible = False
        Me.Text7.SetIndex(Me._Text7_19, CType(19, Short))
        Me._Text7_20.Name = "_Text7_20"
        Me._Text7_20.Text = "0"
        Me._Text7_20.Visible = False
        Me.Text7.SetIndex(Me._Text7_20, CType(20, Short))
        Me._Text7_21.Name = "_Text7_21"
        Me._Text7_21.Text = "0"
        Me._Text7_21.Visible = False
        Me.Text7.SetIndex(Me._Text7_21, CType(21, Short))
        Me._Text7_22.Name = "_Text7_22"
        Me._Text7_22.Text = "1"
        Me._Text7_22.Visible = False
        Me.Text7.SetIndex(Me._Text7_22, CType(22, Short))
        Me._Text7_23.Name = "_Text7_23"
        Me._Text7_23.Text = "0"
        Me._Text7_23.Visible = False
        Me.Text7.SetIndex(Me._Text7_23, CType(23, Short))
        Me._Text7_24.Name = "_Text7_24"
        Me._Text7_24.Text = "0"
        Me._Text7_24.Visible = False
        Me.Text7.SetIndex(Me._Text7_24, CType(24, Short))
        Me._Text7_25.Name = "_Text7_25"
        Me._Text7_25.Text = "0"
        Me._Text7_25.Visible = False
        Me.Text7.SetIndex(Me._Text7_25, CType(25, Short))
        Me._Text7_26.Name = "_Text7_26"
        Me._Text7_26.Text = "0"
        Me._Text7_26.Visible = False
        Me.Text7.SetIndex(Me._Text7_26, CType(26, Short))
        Me._Text7_27.Name = "_Text7_27"
        Me._Text7_27.Text = "1"
        Me._Text7_27.Visible = False
        Me.Text7.SetIndex(Me._Text7_27, CType(27, Short))
        Me._Text7_28.Name = "_Text7_28"
        Me._Text7_28.Text = "1"
        Me._Text7_28.Visible = False
        Me.Text7.SetIndex(Me._Text7_28, CType(28, Short))
        Me._Text7_29.Name = "_Text7_29"
        Me._Text7_29.Text = "0"
        Me._Text7_29.Visible = False
        Me.Text7.SetIndex(Me._Text7_29, CType(29, Short))
        Me._Text7_30.Name = "_Text7_30"
        Me._Text7_30.Text = "1"
        Me._Text7_30.Visible = False
        Me.Text7.SetIndex(Me._Text7_30, CType(30, Short))
        Me._Text7_31.Name = "_Text7_31"
        Me._Text7_31.Text = "0"
        Me._Text7_31.Visible = False
        Me.Text7.SetIndex(Me._Text7_31, CType(31, Short))
        Me._Text7_32.Name = "_Text7_32"
        Me._Text7_32.Text = "0"
        Me._Text7_32.Visible = False
        Me.Text7.SetIndex(Me._Text7_32, CType(32, Short))
        Me._Text7_33.Name = "_Text7_33"
        Me._Text7_33.Text = "0"
        Me._Text7_33.Visible = False
        Me.Text7.SetIndex(Me._Text7_33, CType(33, Short))
        Me._Text7_34.Name = "_Text7_34"
        Me._Text7_34.Text = "1"
        Me._Text7_34.Visible = False
        Me.Text7.SetIndex(Me._Text7_34, CType(34, Short))
        Me._Text7_35.Name = "_Text7_35"
        Me._Text7_35.Text = "1"
        Me._Text7_35.Visible = False
        Me.Text7.SetIndex(Me._Text7_35, CType(35, Short))
        Me._Text7_36.Name = "_Text7_36"
        Me._Text7_36.Visible = False
        Me.Text7.SetIndex(Me._Text7_36, CType(36, Short))
        '
        'Frame2: the reinforcement input; its caption tells bottom/top/transverse, Option3 are the bar diameters
        '
        Me.Frame2.Controls.Add(Me.Command3)
        Me.Frame2.Controls.Add(Me.Command5)
        Me.Frame2.Controls.Add(Me.Command6)
        Me.Frame2.Controls.Add(Me.Text2)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me._Option3_0)
        Me.Frame2.Controls.Add(Me._Option3_1)
        Me.Frame2.Controls.Add(Me._Option3_2)
        Me.Frame2.Controls.Add(Me._Option3_3)
        Me.Frame2.Controls.Add(Me._Option3_4)
        Me.Frame2.Controls.Add(Me._Option3_5)
        Me.Frame2.Controls.Add(Me._Option3_6)
        Me.Frame2.Controls.Add(Me._Option3_7)
        Me.Frame2.Controls.Add(Me._Option3_8)
        Me.Frame2.Controls.Add(Me._Option3_9)
        Me.Frame2.Controls.Add(Me._Option3_10)
        Me.Frame2.Controls.Add(Me._Option3_11)
        Me.Frame2.Controls.Add(Me._Option3_12)
        Me.Frame2.Controls.Add(Me._Option3_13)
        Me.Frame2.Controls.Add(Me._Option3_14)
        Me.Frame2.Controls.Add(Me._Option3_15)
        Me.Frame2.Controls.Add(Me.Text3)
        Me.Frame2.Controls.Add(Me.Text4)
        Me.Frame2.Controls.Add(Me.Text6)
        Me.Frame2.Controls.Add(Me._Label3_2)
        Me.Frame2.Controls.Add(Me._Text1_12)
        Me.Frame2.Controls.Add(Me._Label3_16)
        Me.Frame2.Controls.Add(Me._Text1_14)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me._Text1_21)
        Me.Frame2.Controls.Add(Me.Command2)
        Me.Frame2.Location = New System.Drawing.Point(168, 316)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(236, 332)
        Me.Frame2.Text = "Армирование (нижняя)"
        Me.Frame2.Enabled = False
        Me.Command3.Location = New System.Drawing.Point(4, 14)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(68, 23)
        Me.Command3.Text = "нижняя"
        Me.Command5.Location = New System.Drawing.Point(74, 14)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(68, 23)
        Me.Command5.Text = "верхняя"
        Me.Command6.Location = New System.Drawing.Point(144, 14)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(70, 23)
        Me.Command6.Text = "поперечка"
        Me.Text2.Location = New System.Drawing.Point(216, 16)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(16, 18)
        Me.Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0FF)
        Me.Label9.Location = New System.Drawing.Point(4, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.Text = "d, мм"
        Me.Label7.Location = New System.Drawing.Point(58, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.Text = "Кол-во"
        Me.Label8.Location = New System.Drawing.Point(116, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.Text = "Шаг, мм"
        Me.Label11.Location = New System.Drawing.Point(174, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 16)
        Me.Label11.Text = " % армир"
        Me.ToolTip1.SetToolTip(Me.Label11, "Процент армирования не менее 0.1% !")
        Me._Option3_0.Location = New System.Drawing.Point(4, 56)
        Me._Option3_0.Name = "_Option3_0"
        Me._Option3_0.Size = New System.Drawing.Size(52, 14)
        Me._Option3_0.Text = "6"
        Me.Option3.SetIndex(Me._Option3_0, CType(0, Short))
        Me._Option3_1.Location = New System.Drawing.Point(4, 70)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.Size = New System.Drawing.Size(52, 14)
        Me._Option3_1.Text = "7"
        Me.Option3.SetIndex(Me._Option3_1, CType(1, Short))
        Me._Option3_2.Location = New System.Drawing.Point(4, 84)
        Me._Option3_2.Name = "_Option3_2"
        Me._Option3_2.Size = New System.Drawing.Size(52, 14)
        Me._Option3_2.Text = "8"
        Me.Option3.SetIndex(Me._Option3_2, CType(2, Short))
        Me._Option3_3.Location = New System.Drawing.Point(4, 98)
        Me._Option3_3.Name = "_Option3_3"
        Me._Option3_3.Size = New System.Drawing.Size(52, 14)
        Me._Option3_3.Text = "9"
        Me.Option3.SetIndex(Me._Option3_3, CType(3, Short))
        Me._Option3_4.Location = New System.Drawing.Point(4, 112)
        Me._Option3_4.Name = "_Option3_4"
        Me._Option3_4.Size = New System.Drawing.Size(52, 14)
        Me._Option3_4.Text = "10"
        Me.Option3.SetIndex(Me._Option3_4, CType(4, Short))
        Me._Option3_5.Location = New System.Drawing.Point(4, 126)
        Me._Option3_5.Name = "_Option3_5"
        Me._Option3_5.Size = New System.Drawing.Size(52, 14)
        Me._Option3_5.Text = "12"
        Me.Option3.SetIndex(Me._Option3_5, CType(5, Short))
        Me._Option3_6.Location = New System.Drawing.Point(4, 140)
        Me._Option3_6.Name = "_Option3_6"
        Me._Option3_6.Size = New System.Drawing.Size(52, 14)
        Me._Option3_6.Text = "14"
        Me.Option3.SetIndex(Me._Option3_6, CType(6, Short))
        Me._Option3_7.Location = New System.Drawing.Point(4, 154)
        Me._Option3_7.Name = "_Option3_7"
        Me._Option3_7.Size = New System.Drawing.Size(52, 14)
        Me._Option3_7.Text = "16"
        Me.Option3.SetIndex(Me._Option3_7, CType(7, Short))
        Me._Option3_8.Location = New System.Drawing.Point(4, 168)
        Me._Option3_8.Name = "_Option3_8"
        Me._Option3_8.Size = New System.Drawing.Size(52, 14)
        Me._Option3_8.Text = "18"
        Me.Option3.SetIndex(Me._Option3_8, CType(8, Short))
        Me._Option3_9.Location = New System.Drawing.Point(4, 182)
        Me._Option3_9.Name = "_Option3_9"
        Me._Option3_9.Size = New System.Drawing.Size(52, 14)
        Me._Option3_9.Text = "20"
        Me.Option3.SetIndex(Me._Option3_9, CType(9, Short))
        Me._Option3_10.Location = New System.Drawing.Point(4, 196)
        Me._Option3_10.Name = "_Option3_10"
        Me._Option3_10.Size = New System.Drawing.Size(52, 14)
        Me._Option3_10.Text = "22"
        Me.Option3.SetIndex(Me._Option3_10, CType(10, Short))
        Me._Option3_11.Location = New System.Drawing.Point(4, 210)
        Me._Option3_11.Name = "_Option3_11"
        Me._Option3_11.Size = New System.Drawing.Size(52, 14)
        Me._Option3_11.Text = "25"
        Me.Option3.SetIndex(Me._Option3_11, CType(11, Short))
        Me._Option3_12.Location = New System.Drawing.Point(4, 224)
        Me._Option3_12.Name = "_Option3_12"
        Me._Option3_12.Size = New System.Drawing.Size(52, 14)
        Me._Option3_12.Text = "28"
        Me.Option3.SetIndex(Me._Option3_12, CType(12, Short))
        Me._Option3_13.Location = New System.Drawing.Point(4, 238)
        Me._Option3_13.Name = "_Option3_13"
        Me._Option3_13.Size = New System.Drawing.Size(52, 14)
        Me._Option3_13.Text = "32"
        Me.Option3.SetIndex(Me._Option3_13, CType(13, Short))
        Me._Option3_14.Location = New System.Drawing.Point(4, 252)
        Me._Option3_14.Name = "_Option3_14"
        Me._Option3_14.Size = New System.Drawing.Size(52, 14)
        Me._Option3_14.Text = "36"
        Me.Option3.SetIndex(Me._Option3_14, CType(14, Short))
        Me._Option3_15.Location = New System.Drawing.Point(4, 266)
        Me._Option3_15.Name = "_Option3_15"
        Me._Option3_15.Size = New System.Drawing.Size(52, 14)
        Me._Option3_15.Text = "40"
        Me.Option3.SetIndex(Me._Option3_15, CType(15, Short))
        Me.Text3.Location = New System.Drawing.Point(58, 56)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(56, 226)
        Me.Text3.Multiline = True
        Me.Text4.Location = New System.Drawing.Point(116, 56)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(56, 226)
        Me.Text4.Multiline = True
        Me.Text6.Location = New System.Drawing.Point(174, 56)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(56, 226)
        Me.Text6.Multiline = True
        Me._Label3_2.Location = New System.Drawing.Point(4, 289)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.Size = New System.Drawing.Size(62, 16)
        Me._Label3_2.Text = "Sw (см):"
        Me.Label3.SetIndex(Me._Label3_2, CType(2, Short))
        Me._Text1_12.Location = New System.Drawing.Point(66, 286)
        Me._Text1_12.Name = "_Text1_12"
        Me._Text1_12.Size = New System.Drawing.Size(50, 20)
        Me._Text1_12.Text = "15"
        Me.Text1.SetIndex(Me._Text1_12, CType(12, Short))
        Me._Label3_16.Location = New System.Drawing.Point(4, 311)
        Me._Label3_16.Name = "_Label3_16"
        Me._Label3_16.Size = New System.Drawing.Size(62, 16)
        Me._Label3_16.Text = "Asw (см2):"
        Me.Label3.SetIndex(Me._Label3_16, CType(16, Short))
        Me._Text1_14.Location = New System.Drawing.Point(66, 308)
        Me._Text1_14.Name = "_Text1_14"
        Me._Text1_14.Size = New System.Drawing.Size(50, 20)
        Me._Text1_14.Text = "1.006"
        Me.Text1.SetIndex(Me._Text1_14, CType(14, Short))
        Me.Label10.Location = New System.Drawing.Point(124, 289)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 16)
        Me.Label10.Text = "n:"
        Me._Text1_21.Location = New System.Drawing.Point(144, 286)
        Me._Text1_21.Name = "_Text1_21"
        Me._Text1_21.Size = New System.Drawing.Size(36, 20)
        Me._Text1_21.Text = "2"
        Me.Text1.SetIndex(Me._Text1_21, CType(21, Short))
        Me.Command2.Location = New System.Drawing.Point(206, 285)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(26, 22)
        Me.Command2.Text = "?"
        '
        'Frame6(1): the calculation log Text5 (in place of Image3), the span progress Frame15 and the buttons
        '
        Me._Frame6_1.Controls.Add(Me.Text5)
        Me._Frame6_1.Controls.Add(Me.Image3)
        Me._Frame6_1.Controls.Add(Me.Frame15)
        Me._Frame6_1.Controls.Add(Me.Command8)
        Me._Frame6_1.Controls.Add(Me._Command9_9)
        Me._Frame6_1.Controls.Add(Me._Command9_1)
        Me._Frame6_1.Controls.Add(Me._Command9_0)
        Me._Frame6_1.Controls.Add(Me._Command9_4)
        Me._Frame6_1.Controls.Add(Me._cmdrasch_0)
        Me._Frame6_1.Controls.Add(Me._cmdrasch_1)
        Me._Frame6_1.Controls.Add(Me.rasch_prolet)
        Me._Frame6_1.Controls.Add(Me.cmd2)
        Me._Frame6_1.Controls.Add(Me.Command7)
        Me._Frame6_1.Location = New System.Drawing.Point(408, 316)
        Me._Frame6_1.Name = "_Frame6_1"
        Me._Frame6_1.Size = New System.Drawing.Size(236, 332)
        Me._Frame6_1.Text = "Расчет"
        Me.Frame6.SetIndex(Me._Frame6_1, CType(1, Short))
        Me.Text5.Location = New System.Drawing.Point(4, 14)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(228, 171)
        Me.Text5.Multiline = True
        Me.Text5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text5.Visible = False
        Me.Image3.Location = New System.Drawing.Point(4, 14)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(228, 171)
        Me.Command8.Location = New System.Drawing.Point(4, 191)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(228, 23)
        Me.Command8.Text = "6 баллов - сейсмика"
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me._Command9_9.Location = New System.Drawing.Point(4, 216)
        Me._Command9_9.Name = "_Command9_9"
        Me._Command9_9.Size = New System.Drawing.Size(112, 23)
        Me._Command9_9.Text = "Накл. сечения"
        Me._Command9_9.Enabled = False
        Me.Command9.SetIndex(Me._Command9_9, CType(9, Short))
        Me._Command9_1.Location = New System.Drawing.Point(120, 216)
        Me._Command9_1.Name = "_Command9_1"
        Me._Command9_1.Size = New System.Drawing.Size(112, 23)
        Me._Command9_1.Text = "НДМ"
        Me._Command9_1.Enabled = False
        Me.Command9.SetIndex(Me._Command9_1, CType(1, Short))
        Me._Command9_0.Location = New System.Drawing.Point(4, 241)
        Me._Command9_0.Name = "_Command9_0"
        Me._Command9_0.Size = New System.Drawing.Size(112, 23)
        Me._Command9_0.Text = "Продавливание"
        Me._Command9_0.Enabled = False
        Me.Command9.SetIndex(Me._Command9_0, CType(0, Short))
        Me._Command9_4.Location = New System.Drawing.Point(120, 241)
        Me._Command9_4.Name = "_Command9_4"
        Me._Command9_4.Size = New System.Drawing.Size(112, 23)
        Me._Command9_4.Text = "Кручение"
        Me._Command9_4.Enabled = False
        Me.Command9.SetIndex(Me._Command9_4, CType(4, Short))
        Me._cmdrasch_0.Location = New System.Drawing.Point(4, 268)
        Me._cmdrasch_0.Name = "_cmdrasch_0"
        Me._cmdrasch_0.Size = New System.Drawing.Size(112, 26)
        Me._cmdrasch_0.Text = "Подбор сечения"
        Me._cmdrasch_0.Visible = False
        Me.cmdrasch.SetIndex(Me._cmdrasch_0, CType(0, Short))
        Me._cmdrasch_1.Location = New System.Drawing.Point(4, 294)
        Me._cmdrasch_1.Name = "_cmdrasch_1"
        Me._cmdrasch_1.Size = New System.Drawing.Size(112, 34)
        Me._cmdrasch_1.Text = "Расчет"
        Me.cmdrasch.SetIndex(Me._cmdrasch_1, CType(1, Short))
        Me.rasch_prolet.Location = New System.Drawing.Point(4, 294)
        Me.rasch_prolet.Name = "rasch_prolet"
        Me.rasch_prolet.Size = New System.Drawing.Size(112, 34)
        Me.rasch_prolet.Text = "Расчет"
        Me.rasch_prolet.Visible = False
        Me.cmd2.Location = New System.Drawing.Point(4, 268)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.Size = New System.Drawing.Size(112, 60)
        Me.cmd2.Text = "Продолжить"
        Me.cmd2.Visible = False
        Me.Command7.Location = New System.Drawing.Point(120, 268)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(112, 60)
        Me.Command7.Text = "Схема / усилия"
        Me.Command7.Enabled = False
        '
        'Frame15
        '
        Me.Frame15.Controls.Add(Me._Label13_0)
        Me.Frame15.Controls.Add(Me._Label13_1)
        Me.Frame15.Controls.Add(Me.Pb2)
        Me.Frame15.Location = New System.Drawing.Point(4, 190)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Size = New System.Drawing.Size(228, 58)
        Me.Frame15.Visible = False
        Me._Label13_0.Location = New System.Drawing.Point(4, 10)
        Me._Label13_0.Name = "_Label13_0"
        Me._Label13_0.Size = New System.Drawing.Size(220, 16)
        Me.Label13.SetIndex(Me._Label13_0, CType(0, Short))
        Me._Label13_1.Location = New System.Drawing.Point(4, 26)
        Me._Label13_1.Name = "_Label13_1"
        Me._Label13_1.Size = New System.Drawing.Size(220, 16)
        Me.Label13.SetIndex(Me._Label13_1, CType(1, Short))
        Me.Pb2.Location = New System.Drawing.Point(4, 42)
        Me.Pb2.Name = "Pb2"
        Me.Pb2.Size = New System.Drawing.Size(220, 12)
        '
        'Frame6(2): the key entry, hidden until the key is asked for
        '
        Me._Frame6_2.Controls.Add(Me.Text15)
        Me._Frame6_2.Controls.Add(Me.Command29)
        Me._Frame6_2.Location = New System.Drawing.Point(408, 250)
        Me._Frame6_2.Name = "_Frame6_2"
        Me._Frame6_2.Size = New System.Drawing.Size(236, 46)
        Me._Frame6_2.Text = "Ключ"
        Me._Frame6_2.Visible = False
        Me.Frame6.SetIndex(Me._Frame6_2, CType(2, Short))
        Me.Text15.Location = New System.Drawing.Point(4, 16)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(150, 20)
        Me.Command29.Location = New System.Drawing.Point(158, 15)
        Me.Command29.Name = "Command29"
        Me.Command29.Size = New System.Drawing.Size(74, 23)
        Me.Command29.Text = "OK"
        '
        'Frame7 (scheme mode, right of kfw = 9960): the scheme Frame10 and the loads of the chosen span Frame9
        '
        Me.Frame7.Controls.Add(Me.Frame10)
        Me.Frame7.Controls.Add(Me.Frame9)
        Me.Frame7.Location = New System.Drawing.Point(664, 26)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(516, 228)
        Me.Frame7.Text = "Схема и нагрузки"
        Me.Frame7.Enabled = False
        '
        'Frame10
        '
        Me.Frame10.Controls.Add(Me.p2)
        Me.Frame10.Controls.Add(Me._Label3_29)
        Me.Frame10.Controls.Add(Me._Option7_6)
        Me.Frame10.Controls.Add(Me._Option7_7)
        Me.Frame10.Controls.Add(Me._Option7_8)
        Me.Frame10.Controls.Add(Me._Option7_9)
        Me.Frame10.Controls.Add(Me._Option7_10)
        Me.Frame10.Controls.Add(Me._Option7_11)
        Me.Frame10.Controls.Add(Me._Option7_12)
        Me.Frame10.Controls.Add(Me.Toolbar3)
        Me.Frame10.Controls.Add(Me.Combo6)
        Me.Frame10.Controls.Add(Me._Check2_0)
        Me.Frame10.Controls.Add(Me._Check2_2)
        Me.Frame10.Controls.Add(Me._Check2_3)
        Me.Frame10.Location = New System.Drawing.Point(4, 12)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(508, 120)
        Me.Frame10.Text = "Схема"
        Me.p2.Location = New System.Drawing.Point(4, 14)
        Me.p2.Name = "p2"
        Me.p2.Size = New System.Drawing.Size(322, 80)
        Me._Label3_29.Location = New System.Drawing.Point(4, 99)
        Me._Label3_29.Name = "_Label3_29"
        Me._Label3_29.Size = New System.Drawing.Size(106, 16)
        Me._Label3_29.Text = "Расчетный пролет:"
        Me.Label3.SetIndex(Me._Label3_29, CType(29, Short))
        Me._Option7_6.Location = New System.Drawing.Point(110, 96)
        Me._Option7_6.Name = "_Option7_6"
        Me._Option7_6.Size = New System.Drawing.Size(32, 20)
        Me._Option7_6.Text = "К"
        Me.Option7.SetIndex(Me._Option7_6, CType(6, Short))
        Me._Option7_7.Location = New System.Drawing.Point(142, 96)
        Me._Option7_7.Name = "_Option7_7"
        Me._Option7_7.Size = New System.Drawing.Size(32, 20)
        Me._Option7_7.Text = "1"
        Me._Option7_7.Checked = True
        Me.Option7.SetIndex(Me._Option7_7, CType(7, Short))
        Me._Option7_8.Location = New System.Drawing.Point(174, 96)
        Me._Option7_8.Name = "_Option7_8"
        Me._Option7_8.Size = New System.Drawing.Size(32, 20)
        Me._Option7_8.Text = "2"
        Me.Option7.SetIndex(Me._Option7_8, CType(8, Short))
        Me._Option7_9.Location = New System.Drawing.Point(206, 96)
        Me._Option7_9.Name = "_Option7_9"
        Me._Option7_9.Size = New System.Drawing.Size(32, 20)
        Me._Option7_9.Text = "3"
        Me.Option7.SetIndex(Me._Option7_9, CType(9, Short))
        Me._Option7_10.Location = New System.Drawing.Point(238, 96)
        Me._Option7_10.Name = "_Option7_10"
        Me._Option7_10.Size = New System.Drawing.Size(32, 20)
        Me._Option7_10.Text = "4"
        Me.Option7.SetIndex(Me._Option7_10, CType(10, Short))
        Me._Option7_11.Location = New System.Drawing.Point(270, 96)
        Me._Option7_11.Name = "_Option7_11"
        Me._Option7_11.Size = New System.Drawing.Size(32, 20)
        Me._Option7_11.Text = "5"
        Me.Option7.SetIndex(Me._Option7_11, CType(11, Short))
        Me._Option7_12.Location = New System.Drawing.Point(302, 96)
        Me._Option7_12.Name = "_Option7_12"
        Me._Option7_12.Size = New System.Drawing.Size(32, 20)
        Me._Option7_12.Text = "К"
        Me.Option7.SetIndex(Me._Option7_12, CType(12, Short))
        Me.Toolbar3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me._Toolbar3_Button1, Me._Toolbar3_Button2, Me._Toolbar3_Button3, Me._Toolbar3_Button4, Me._Toolbar3_Button5, Me._Toolbar3_Button6})
        Me.Toolbar3.Location = New System.Drawing.Point(330, 12)
        Me.Toolbar3.Name = "Toolbar3"
        Me.Toolbar3.Size = New System.Drawing.Size(174, 25)
        Me.Toolbar3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripSeparator3.Visible = False
        Me._Toolbar3_Button1.Text = "Ш"
        Me._Toolbar3_Button1.Checked = True
        Me._Toolbar3_Button1.ToolTipText = "Шарнир слева"
        Me._Toolbar3_Button2.Text = "З"
        Me._Toolbar3_Button2.ToolTipText = "Заделка слева"
        Me._Toolbar3_Button4.Text = "Ш"
        Me._Toolbar3_Button4.Checked = True
        Me._Toolbar3_Button4.ToolTipText = "Шарнир справа"
        Me._Toolbar3_Button5.Text = "З"
        Me._Toolbar3_Button5.ToolTipText = "Заделка справа"
        Me._Toolbar3_Button6.Text = "К"
        Me._Toolbar3_Button6.ToolTipText = "Консоль: заделка слева, свободный конец справа"
        Me.Combo6.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.Combo6.Location = New System.Drawing.Point(330, 40)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.Size = New System.Drawing.Size(44, 21)
        Me.Combo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolTip1.SetToolTip(Me.Combo6, "Количество пролетов")
        Me.Combo6.SelectedIndex = 0
        Me._Check2_0.Location = New System.Drawing.Point(380, 40)
        Me._Check2_0.Name = "_Check2_0"
        Me._Check2_0.Size = New System.Drawing.Size(124, 20)
        Me._Check2_0.Text = "Собственный вес"
        Me.Check2.SetIndex(Me._Check2_0, CType(0, Short))
        Me._Check2_2.Location = New System.Drawing.Point(330, 64)
        Me._Check2_2.Name = "_Check2_2"
        Me._Check2_2.Size = New System.Drawing.Size(174, 18)
        Me._Check2_2.Text = "Заделка слева"
        Me.Check2.SetIndex(Me._Check2_2, CType(2, Short))
        Me._Check2_3.Location = New System.Drawing.Point(330, 84)
        Me._Check2_3.Name = "_Check2_3"
        Me._Check2_3.Size = New System.Drawing.Size(174, 18)
        Me._Check2_3.Text = "Заделка справа"
        Me.Check2.SetIndex(Me._Check2_3, CType(3, Short))
        '
        'Frame9
        '
        Me.Frame9.Controls.Add(Me.Tb4)
        Me.Frame9.Controls.Add(Me._Label12_2)
        Me.Frame9.Controls.Add(Me.Ch3)
        Me.Frame9.Controls.Add(Me.Ch4)
        Me.Frame9.Controls.Add(Me.Image4)
        Me.Frame9.Controls.Add(Me._Label12_0)
        Me.Frame9.Controls.Add(Me._Label12_1)
        Me.Frame9.Controls.Add(Me._Label3_12)
        Me.Frame9.Controls.Add(Me.Text10)
        Me.Frame9.Controls.Add(Me.Text100)
        Me.Frame9.Controls.Add(Me.Text14)
        Me.Frame9.Controls.Add(Me.Text140)
        Me.Frame9.Controls.Add(Me.Text16)
        Me.Frame9.Controls.Add(Me.Text160)
        Me.Frame9.Controls.Add(Me._Text1_3)
        Me.Frame9.Controls.Add(Me._Text1_7)
        Me.Frame9.Controls.Add(Me._Text1_11)
        Me.Frame9.Location = New System.Drawing.Point(4, 134)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(508, 90)
        Me.Frame9.Text = "Нагрузки"
        Me.Tb4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me._Tb4_Button1, Me._Tb4_Button2, Me._Tb4_Button3, Me._Tb4_Button4})
        Me.Tb4.Location = New System.Drawing.Point(4, 14)
        Me.Tb4.Name = "Tb4"
        Me.Tb4.Size = New System.Drawing.Size(200, 25)
        Me.Tb4.Dock = System.Windows.Forms.DockStyle.None
        Me.Tb4.ImageList = Me.ImageList1
        Me.ToolStripSeparator5.Visible = False
        Me._Tb4_Button1.Text = "q"
        Me._Tb4_Button1.ImageIndex = 8
        Me._Tb4_Button1.ToolTipText = "Равномерная или треугольная нагрузка"
        Me._Tb4_Button1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Tb4_Button1_ButtonMenu1, Me._Tb4_Button1_ButtonMenu2})
        Me._Tb4_Button1_ButtonMenu1.Text = "равномерная"
        Me._Tb4_Button1_ButtonMenu2.Text = "треугольная"
        Me._Tb4_Button3.Text = "q1-q2"
        Me._Tb4_Button3.ToolTipText = "Трапециевидная нагрузка"
        Me._Tb4_Button3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Tb4_Button3_ButtonMenu1})
        Me._Tb4_Button3_ButtonMenu1.Text = "изменить"
        Me._Tb4_Button4.Text = "q2-q1"
        Me._Tb4_Button4.Visible = False
        Me._Tb4_Button4.ToolTipText = "Трапециевидная нагрузка"
        Me._Tb4_Button4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Tb4_Button4_ButtonMenu1})
        Me._Tb4_Button4_ButtonMenu1.Text = "изменить"
        Me._Label12_2.Location = New System.Drawing.Point(264, 17)
        Me._Label12_2.Name = "_Label12_2"
        Me._Label12_2.Size = New System.Drawing.Size(124, 16)
        Me._Label12_2.Text = "Эпюры от нагрузки:"
        Me.Label12.SetIndex(Me._Label12_2, CType(2, Short))
        Me.Ch3.Location = New System.Drawing.Point(392, 14)
        Me.Ch3.Name = "Ch3"
        Me.Ch3.Size = New System.Drawing.Size(110, 20)
        Me.Ch3.Text = "постоянной"
        Me.Ch3.Checked = True
        Me.Ch4.Location = New System.Drawing.Point(392, 36)
        Me.Ch4.Name = "Ch4"
        Me.Ch4.Size = New System.Drawing.Size(110, 20)
        Me.Ch4.Text = "временной"
        Me.Ch4.Checked = True
        Me.Image4.Location = New System.Drawing.Point(4, 42)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(100, 44)
        Me._Label12_0.Location = New System.Drawing.Point(108, 45)
        Me._Label12_0.Name = "_Label12_0"
        Me._Label12_0.Size = New System.Drawing.Size(98, 16)
        Me._Label12_0.Text = "Постоянная, т/м:"
        Me.Label12.SetIndex(Me._Label12_0, CType(0, Short))
        Me._Label12_1.Location = New System.Drawing.Point(108, 67)
        Me._Label12_1.Name = "_Label12_1"
        Me._Label12_1.Size = New System.Drawing.Size(98, 16)
        Me._Label12_1.Text = "Временная, т/м:"
        Me.Label12.SetIndex(Me._Label12_1, CType(1, Short))
        Me._Label3_12.Location = New System.Drawing.Point(264, 67)
        Me._Label3_12.Name = "_Label3_12"
        Me._Label3_12.Size = New System.Drawing.Size(98, 16)
        Me._Label3_12.Text = "Кручение, тм/м:"
        Me.Label3.SetIndex(Me._Label3_12, CType(12, Short))
        Me.Text10.Location = New System.Drawing.Point(206, 42)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(60, 20)
        Me.Text10.Text = "0"
        Me.Text100.Location = New System.Drawing.Point(206, 64)
        Me.Text100.Name = "Text100"
        Me.Text100.Size = New System.Drawing.Size(60, 20)
        Me.Text100.Text = "0"
        Me.Text14.Location = New System.Drawing.Point(206, 42)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(60, 20)
        Me.Text14.Visible = False
        Me.Text140.Location = New System.Drawing.Point(206, 64)
        Me.Text140.Name = "Text140"
        Me.Text140.Size = New System.Drawing.Size(60, 20)
        Me.Text140.Visible = False
        Me.Text16.Location = New System.Drawing.Point(206, 42)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(60, 20)
        Me.Text16.Visible = False
        Me.Text160.Location = New System.Drawing.Point(206, 64)
        Me.Text160.Name = "Text160"
        Me.Text160.Size = New System.Drawing.Size(60, 20)
        Me.Text160.Visible = False
        Me._Text1_3.Location = New System.Drawing.Point(206, 42)
        Me._Text1_3.Name = "_Text1_3"
        Me._Text1_3.Size = New System.Drawing.Size(60, 20)
        Me._Text1_3.Text = "0"
        Me._Text1_3.Visible = False
        Me.Text1.SetIndex(Me._Text1_3, CType(3, Short))
        Me._Text1_7.Location = New System.Drawing.Point(206, 64)
        Me._Text1_7.Name = "_Text1_7"
        Me._Text1_7.Size = New System.Drawing.Size(60, 20)
        Me._Text1_7.Text = "0"
        Me._Text1_7.Visible = False
        Me.Text1.SetIndex(Me._Text1_7, CType(7, Short))
        Me._Text1_11.Location = New System.Drawing.Point(362, 64)
        Me._Text1_11.Name = "_Text1_11"
        Me._Text1_11.Size = New System.Drawing.Size(60, 20)
        Me._Text1_11.Text = "0"
        Me.Text1.SetIndex(Me._Text1_11, CType(11, Short))
        '
        'Frame14(0): the load tables MS1/MS6/MS4/MS5 (one shown at a time) and the number format of the diagrams
        '
        Me._Frame14_0.Controls.Add(Me._Command9_7)
        Me._Frame14_0.Controls.Add(Me._Command9_12)
        Me._Frame14_0.Controls.Add(Me._Command9_8)
        Me._Frame14_0.Controls.Add(Me._Command9_10)
        Me._Frame14_0.Controls.Add(Me._Frame14_4)
        Me._Frame14_0.Controls.Add(Me._Option7_0)
        Me._Frame14_0.Controls.Add(Me._Option7_1)
        Me._Frame14_0.Controls.Add(Me._Option7_2)
        Me._Frame14_0.Controls.Add(Me._Option7_3)
        Me._Frame14_0.Controls.Add(Me._Option7_4)
        Me._Frame14_0.Controls.Add(Me._Option7_5)
        Me._Frame14_0.Location = New System.Drawing.Point(664, 256)
        Me._Frame14_0.Name = "_Frame14_0"
        Me._Frame14_0.Size = New System.Drawing.Size(516, 120)
        Me._Frame14_0.Text = "Нагрузки на схеме"
        Me.Frame14.SetIndex(Me._Frame14_0, CType(0, Short))
        Me._Command9_7.Location = New System.Drawing.Point(4, 16)
        Me._Command9_7.Name = "_Command9_7"
        Me._Command9_7.Size = New System.Drawing.Size(92, 23)
        Me._Command9_7.Text = "Силы P"
        Me.Command9.SetIndex(Me._Command9_7, CType(7, Short))
        Me._Command9_12.Location = New System.Drawing.Point(4, 40)
        Me._Command9_12.Name = "_Command9_12"
        Me._Command9_12.Size = New System.Drawing.Size(92, 23)
        Me._Command9_12.Text = "Нагрузки q"
        Me.Command9.SetIndex(Me._Command9_12, CType(12, Short))
        Me._Command9_8.Location = New System.Drawing.Point(4, 64)
        Me._Command9_8.Name = "_Command9_8"
        Me._Command9_8.Size = New System.Drawing.Size(92, 23)
        Me._Command9_8.Text = "Кр. моменты"
        Me.Command9.SetIndex(Me._Command9_8, CType(8, Short))
        Me._Command9_10.Location = New System.Drawing.Point(4, 88)
        Me._Command9_10.Name = "_Command9_10"
        Me._Command9_10.Size = New System.Drawing.Size(92, 23)
        Me._Command9_10.Text = "Моменты M"
        Me.Command9.SetIndex(Me._Command9_10, CType(10, Short))
        Me._Option7_0.Location = New System.Drawing.Point(396, 16)
        Me._Option7_0.Name = "_Option7_0"
        Me._Option7_0.Size = New System.Drawing.Size(58, 20)
        Me._Option7_0.Text = "0"
        Me.Option7.SetIndex(Me._Option7_0, CType(0, Short))
        Me._Option7_1.Location = New System.Drawing.Point(454, 16)
        Me._Option7_1.Name = "_Option7_1"
        Me._Option7_1.Size = New System.Drawing.Size(58, 20)
        Me._Option7_1.Text = "0.0"
        Me.Option7.SetIndex(Me._Option7_1, CType(1, Short))
        Me._Option7_2.Location = New System.Drawing.Point(396, 40)
        Me._Option7_2.Name = "_Option7_2"
        Me._Option7_2.Size = New System.Drawing.Size(58, 20)
        Me._Option7_2.Text = "0.0#"
        Me.Option7.SetIndex(Me._Option7_2, CType(2, Short))
        Me._Option7_3.Location = New System.Drawing.Point(454, 40)
        Me._Option7_3.Name = "_Option7_3"
        Me._Option7_3.Size = New System.Drawing.Size(58, 20)
        Me._Option7_3.Text = "0.0##"
        Me._Option7_3.Checked = True
        Me.Option7.SetIndex(Me._Option7_3, CType(3, Short))
        Me._Option7_4.Location = New System.Drawing.Point(396, 64)
        Me._Option7_4.Name = "_Option7_4"
        Me._Option7_4.Size = New System.Drawing.Size(58, 20)
        Me._Option7_4.Text = "0.0###"
        Me.Option7.SetIndex(Me._Option7_4, CType(4, Short))
        Me._Option7_5.Location = New System.Drawing.Point(454, 64)
        Me._Option7_5.Name = "_Option7_5"
        Me._Option7_5.Size = New System.Drawing.Size(58, 20)
        Me._Option7_5.Text = "0.0####"
        Me.Option7.SetIndex(Me._Option7_5, CType(5, Short))
        '
        '_Frame14_4
        '
        Me._Frame14_4.Controls.Add(Me.MS1)
        Me._Frame14_4.Controls.Add(Me.MS4)
        Me._Frame14_4.Controls.Add(Me.MS5)
        Me._Frame14_4.Controls.Add(Me.MS6)
        Me._Frame14_4.Controls.Add(Me.MS2)
        Me._Frame14_4.Controls.Add(Me.MS3)
        Me._Frame14_4.Location = New System.Drawing.Point(100, 8)
        Me._Frame14_4.Name = "_Frame14_4"
        Me._Frame14_4.Size = New System.Drawing.Size(292, 108)
        Me.Frame14.SetIndex(Me._Frame14_4, CType(4, Short))
        Me.MS1.Location = New System.Drawing.Point(4, 10)
        Me.MS1.Name = "MS1"
        Me.MS1.Size = New System.Drawing.Size(284, 94)
        Me.MS4.Location = New System.Drawing.Point(4, 10)
        Me.MS4.Name = "MS4"
        Me.MS4.Size = New System.Drawing.Size(284, 94)
        Me.MS4.Visible = False
        Me.MS5.Location = New System.Drawing.Point(4, 10)
        Me.MS5.Name = "MS5"
        Me.MS5.Size = New System.Drawing.Size(284, 94)
        Me.MS5.Visible = False
        Me.MS6.Location = New System.Drawing.Point(4, 10)
        Me.MS6.Name = "MS6"
        Me.MS6.Size = New System.Drawing.Size(284, 94)
        Me.MS6.Visible = False
        Me.MS2.Location = New System.Drawing.Point(4, 10)
        Me.MS2.Name = "MS2"
        Me.MS2.Size = New System.Drawing.Size(284, 94)
        Me.MS2.Visible = False
        Me.MS3.Location = New System.Drawing.Point(4, 10)
        Me.MS3.Name = "MS3"
        Me.MS3.Size = New System.Drawing.Size(284, 94)
        Me.MS3.Visible = False
        '
        'Frame14(3): per-span sizes and reinforcement
        '
        Me._Frame14_3.Controls.Add(Me._Check2_1)
        Me._Frame14_3.Controls.Add(Me._Check2_4)
        Me._Frame14_3.Controls.Add(Me._Command9_11)
        Me._Frame14_3.Location = New System.Drawing.Point(664, 378)
        Me._Frame14_3.Name = "_Frame14_3"
        Me._Frame14_3.Size = New System.Drawing.Size(516, 40)
        Me.Frame14.SetIndex(Me._Frame14_3, CType(3, Short))
        Me._Check2_1.Location = New System.Drawing.Point(4, 14)
        Me._Check2_1.Name = "_Check2_1"
        Me._Check2_1.Size = New System.Drawing.Size(250, 20)
        Me._Check2_1.Text = "Размер сечения в пролетах различный"
        Me.Check2.SetIndex(Me._Check2_1, CType(1, Short))
        Me._Check2_4.Location = New System.Drawing.Point(256, 14)
        Me._Check2_4.Name = "_Check2_4"
        Me._Check2_4.Size = New System.Drawing.Size(230, 20)
        Me._Check2_4.Text = "Армирование в пролетах различное"
        Me.Check2.SetIndex(Me._Check2_4, CType(4, Short))
        Me._Command9_11.Location = New System.Drawing.Point(484, 12)
        Me._Command9_11.Name = "_Command9_11"
        Me._Command9_11.Size = New System.Drawing.Size(26, 23)
        Me._Command9_11.Text = "?"
        Me.Command9.SetIndex(Me._Command9_11, CType(11, Short))
        '
        'Frame11 and Frame12: the Q and M (or T) diagrams
        '
        Me.Frame11.Controls.Add(Me.p3)
        Me.Frame11.Controls.Add(Me.Toolbar2)
        Me.Frame11.Controls.Add(Me._Command9_5)
        Me.Frame11.Controls.Add(Me._Command9_6)
        Me.Frame11.Location = New System.Drawing.Point(664, 420)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(516, 116)
        Me.Frame11.Text = "Эпюра Q (т)"
        Me.p3.Location = New System.Drawing.Point(4, 14)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(392, 98)
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me._Toolbar2_Button1, Me._Toolbar2_Button2, Me._Toolbar2_Button3, Me._Toolbar2_Button4})
        Me.Toolbar2.Location = New System.Drawing.Point(400, 12)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.Size = New System.Drawing.Size(112, 25)
        Me.Toolbar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripSeparator2.Visible = False
        Me._Toolbar2_Button1.Text = "▲"
        Me._Toolbar2_Button1.ToolTipText = "Высота эпюры Q меньше, эпюры M больше"
        Me._Toolbar2_Button2.Text = "▼"
        Me._Toolbar2_Button2.ToolTipText = "Высота эпюры Q больше, эпюры M меньше"
        Me._Toolbar2_Button3.Text = "-"
        Me._Toolbar2_Button3.ToolTipText = "Точки эпюр чаще"
        Me._Toolbar2_Button4.Text = "+"
        Me._Toolbar2_Button4.ToolTipText = "Точки эпюр реже"
        Me._Command9_5.Location = New System.Drawing.Point(400, 40)
        Me._Command9_5.Name = "_Command9_5"
        Me._Command9_5.Size = New System.Drawing.Size(54, 23)
        Me._Command9_5.Text = "M"
        Me.Command9.SetIndex(Me._Command9_5, CType(5, Short))
        Me._Command9_6.Location = New System.Drawing.Point(458, 40)
        Me._Command9_6.Name = "_Command9_6"
        Me._Command9_6.Size = New System.Drawing.Size(54, 23)
        Me._Command9_6.Text = "T"
        Me.Command9.SetIndex(Me._Command9_6, CType(6, Short))
        '
        'Frame12
        '
        Me.Frame12.Controls.Add(Me.p4)
        Me.Frame12.Controls.Add(Me.p5)
        Me.Frame12.Controls.Add(Me.Toolbar1)
        Me.Frame12.Controls.Add(Me._Label12_3)
        Me.Frame12.Location = New System.Drawing.Point(664, 538)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(516, 112)
        Me.Frame12.Text = "Эпюра M (тм)"
        Me.p4.Location = New System.Drawing.Point(4, 14)
        Me.p4.Name = "p4"
        Me.p4.Size = New System.Drawing.Size(392, 94)
        Me.p5.Location = New System.Drawing.Point(4, 14)
        Me.p5.Name = "p5"
        Me.p5.Size = New System.Drawing.Size(392, 94)
        Me.p5.Visible = False
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3})
        Me.Toolbar1.Location = New System.Drawing.Point(400, 12)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(112, 25)
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripSeparator1.Visible = False
        Me._Toolbar1_Button1.Text = "+"
        Me._Toolbar1_Button1.ToolTipText = "Точки эпюр крупнее"
        Me._Toolbar1_Button2.Text = "-"
        Me._Toolbar1_Button2.ToolTipText = "Точки эпюр мельче"
        Me._Toolbar1_Button3.Text = "*"
        Me._Toolbar1_Button3.ToolTipText = "Эпюры штриховкой"
        Me._Label12_3.Location = New System.Drawing.Point(400, 40)
        Me._Label12_3.Name = "_Label12_3"
        Me._Label12_3.Size = New System.Drawing.Size(112, 16)
        Me._Label12_3.Text = "Подписи эпюр"
        Me.Label12.SetIndex(Me._Label12_3, CType(3, Short))
        '
        'MainMenu1 and SB1; the hidden fields: the registry sample the licence code reads (cboHKey, lblValue,
        'txtKey, txtSubkey), the update check's File1, the mailbox fields Text27/Text28 and TextBox37-39
        '
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.SB1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.g1, Me._SB1_Panel1, Me._SB1_Panel2, Me._SB1_Panel3, Me._SB1_Panel4, Me._SB1_Panel5, Me._SB1_Panel6, Me._SB1_Panel7, Me._SB1_Panel8, Me._SB1_Panel9})
        Me.SB1.Name = "SB1"
        Me.SB1.Enabled = False
        Me.SB1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me._SB1_Panel1.Text = "Прод: подбор"
        Me._SB1_Panel2.Text = "Шаг верхн: 0"
        Me._SB1_Panel3.Text = "Шаг нижн: 0"
        Me._SB1_Panel4.Text = "Кол-во верхн: 0"
        Me._SB1_Panel5.Text = "Кол-во нижн: 0"
        Me._SB1_Panel6.Text = "Попер: подбор"
        Me._SB1_Panel7.Text = "Шаг: 0"
        Me._SB1_Panel8.Text = "Кол-во: 0"
        Me._SB1_Panel9.Text = " В25"
        Me.cboHKey.Items.AddRange(New Object() {"HKEY_CLASSES_ROOT", "HKEY_CURRENT_CONFIG", "HKEY_CURRENT_USER", "HKEY_LOCAL_MACHINE", "HKEY_USERS"})
        Me.cboHKey.Name = "cboHKey"
        Me.cboHKey.Visible = False
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Visible = False
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Visible = False
        Me.txtSubkey.Name = "txtSubkey"
        Me.txtSubkey.Visible = False
        Me.File1.Name = "File1"
        Me.File1.Visible = False
        Me.Text27.Name = "Text27"
        Me.Text27.Visible = False
        Me.Text28.Name = "Text28"
        Me.Text28.Visible = False
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Visible = False
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Visible = False
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Visible = False
        '
        'balka
        '
        Me.ClientSize = New System.Drawing.Size(656, 672)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me._Frame8_0)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me._Frame6_0)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me._Frame6_1)
        Me.Controls.Add(Me._Frame6_2)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me._Frame14_0)
        Me.Controls.Add(Me._Frame14_3)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.cboHKey)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.txtSubkey)
        Me.Controls.Add(Me.File1)
        Me.Controls.Add(Me.Text27)
        Me.Controls.Add(Me.Text28)
        Me.Controls.Add(Me.TextBox37)
        Me.Controls.Add(Me.TextBox38)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.SB1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MainMenuStrip = Me.MainMenu1
        Me.MainMenu1.BringToFront()
        Me.Name = "balka"
        Me.Text = "ZENMETRO - Балка"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
End Namespace
