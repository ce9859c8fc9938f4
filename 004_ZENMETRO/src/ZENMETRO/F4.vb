Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Enlarged view of the scheme and of the Q, M and T diagrams, with the grid step in ewe.
''' </summary>
Partial Friend Class F4
	Inherits System.Windows.Forms.Form
	Public WithEvents P1 As System.Windows.Forms.PictureBox
	Public WithEvents ewe As System.Windows.Forms.TextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		P1 = New System.Windows.Forms.PictureBox With {.Location = New Point(0, 0), .Size = New Size(900, 420), .BackColor = Color.White}
		ewe = New System.Windows.Forms.TextBox With {.Location = New Point(8, 428), .Size = New Size(250, 20)}
		Controls.AddRange(New Control() {P1, ewe})
		ClientSize = New Size(900, 456)
	End Sub
End Class
End Namespace
