Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Punching shear (Command9(0)); Text6 = "1" marks the demo mode.
''' </summary>
Partial Friend Class prodav
	Inherits System.Windows.Forms.Form
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Text6 As System.Windows.Forms.TextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Text4 = New System.Windows.Forms.TextBox With {.Visible = False}
		Text6 = New System.Windows.Forms.TextBox With {.Visible = False}
		Controls.AddRange(New Control() {Text4, Text6})
		ClientSize = New Size(400, 300)
		Text = "Продавливание"
	End Sub

	' balka is disabled while this window is open, so closing gives control back. The window only
	' hides, keeping what it holds, until balka writes "end" into Text4 at its own close.
	Private Sub prodav_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		balka.Enabled = True
		Visible = False
		If Text4.Text <> "end" Then eventArgs.Cancel = True
	End Sub
End Class
End Namespace
