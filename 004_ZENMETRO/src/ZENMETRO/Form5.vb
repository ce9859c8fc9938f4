Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Mailbox window of the link with the companion program: it finds the window by its caption and
''' writes into TextBox1, which balka's Timer13 reads.
''' </summary>
Partial Friend Class Form5
	Inherits System.Windows.Forms.Form
	Public WithEvents TextBox1 As System.Windows.Forms.TextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		TextBox1 = New System.Windows.Forms.TextBox With {.Location = New Point(8, 8), .Size = New Size(200, 20)}
		Controls.Add(TextBox1)
		ClientSize = New Size(216, 36)
		ShowInTaskbar = False
		Text = "Zenmetro_sv_xxx1"
	End Sub

	' A message from the companion starts balka's Timer13, which reads it on its next tick.
	Private Sub TextBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox1.TextChanged
		balka.Timer13.Enabled = True
	End Sub
End Class
End Namespace
