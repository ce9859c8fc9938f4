Namespace ZENMETRO
Partial Class Fm4
    Inherits System.Windows.Forms.Form

    Public WithEvents _Tbr2_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tbr2_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents Tbr2 As System.Windows.Forms.ToolStrip
    Public WithEvents _Tbr1_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tbr1_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tbr1_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Tbr1_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tbr1_Button5 As System.Windows.Forms.ToolStripButton
    Public WithEvents Tbr1 As System.Windows.Forms.ToolStrip
    Public WithEvents _Text3_6 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_8 As System.Windows.Forms.TextBox
    Public WithEvents __Tb1_2_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_2_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_2_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tb1_2 As System.Windows.Forms.ToolStrip
    Public WithEvents __Tb1_1_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_1_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_1_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tb1_1 As System.Windows.Forms.ToolStrip
    Public WithEvents __Tb1_0_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_0_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_0_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tb1_0 As System.Windows.Forms.ToolStrip
    Public WithEvents __Tb1_3_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_3_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents __Tb1_3_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Tb1_3 As System.Windows.Forms.ToolStrip
    Public WithEvents _Label3_28 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Tb1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripArray
    Public WithEvents Text3 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
End Namespace
