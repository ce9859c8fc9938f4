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
    Private components As System.ComponentModel.IContainer
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ImageList2 As System.Windows.Forms.ImageList
    Public WithEvents _Text3_12 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_11 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_10 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_9 As System.Windows.Forms.TextBox
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Text3_7 As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _Text3_5 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_4 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Text3_3 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_0 As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Tb1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripArray
    Public WithEvents Text3 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
End Namespace
