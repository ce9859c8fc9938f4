Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents Text100 As System.Windows.Forms.TextBox
    Public WithEvents Text140 As System.Windows.Forms.TextBox
    Public WithEvents Text160 As System.Windows.Forms.TextBox
    Public WithEvents _Label3_12 As System.Windows.Forms.Label
    Public WithEvents _Label12_3 As System.Windows.Forms.Label
    Public WithEvents _Label12_1 As System.Windows.Forms.Label
    Public WithEvents _Label12_2 As System.Windows.Forms.Label
    Public WithEvents Image4 As System.Windows.Forms.PictureBox
    Public WithEvents _Label12_0 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents ImageList2 As System.Windows.Forms.ImageList
    Public WithEvents _Check2_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Check2_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Toolbar3_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar3_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar3_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Toolbar3_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar3_Button5 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar3_Button6 As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar3 As System.Windows.Forms.ToolStrip
    Public WithEvents _Option7_12 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_11 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_9 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_8 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_7 As System.Windows.Forms.RadioButton
    Public WithEvents _Option7_6 As System.Windows.Forms.RadioButton
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents _Check2_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Tb4_Button1_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tb4_Button1_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tb4_Button1 As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents _Tb4_Button2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Tb4_Button3_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tb4_Button3 As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents _Tb4_Button4_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tb4_Button4 As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents Tb4 As System.Windows.Forms.ToolStrip
    Public WithEvents _Label3_29 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents _SB1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _SB1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _SB1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _SB1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _SB1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _SB1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
#End Region
End Class
End Namespace
