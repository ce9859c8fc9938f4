Namespace Ui
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Timer1 As Timer
    Public WithEvents Label25 As Label
    Public WithEvents Button1 As Button
    Public WithEvents CheckBox1 As CheckBox
    Public WithEvents Button2 As Button
    Public WithEvents Button3 As Button
    Public WithEvents TextBox2 As TextBox
    Public WithEvents Label27 As Label
    Public WithEvents TextBox1 As TextBox
    Public WithEvents Label26 As Label
    Public WithEvents TextBox3 As TextBox
End Class
End Namespace
