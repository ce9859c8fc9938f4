Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Window that balka opens or closes by name (balka_FormClosing, Timer12).
''' </summary>
Partial Friend Class poppod
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		ClientSize = New Size(300, 200)
	End Sub
End Class
End Namespace
