Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _mnuspravka_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuspravka2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents _mnuspravka3_4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnuspravka3_5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuspravka4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuspravka1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents kl As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
#End Region 
End Class
End Namespace
