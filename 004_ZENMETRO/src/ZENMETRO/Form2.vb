Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' About window (menu drg).
''' </summary>
Partial Friend Class Form2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the about window: a centred 320 by 120 form with one label.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		ClientSize = New Size(320, 120)
		Text = "О программе"
		StartPosition = FormStartPosition.CenterScreen
		Controls.Add(New System.Windows.Forms.Label With {.Text = "ZENMETRO", .Location = New Point(12, 12), .AutoSize = True})
	End Sub
End Class
End Namespace
