Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Window that balka closes at its end after writing "end" into Text5.
''' </summary>
Partial Friend Class f_otv
	Inherits System.Windows.Forms.Form
	Public WithEvents Text5 As System.Windows.Forms.TextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Text5 = New System.Windows.Forms.TextBox With {.Visible = False}
		Controls.Add(Text5)
		ClientSize = New Size(300, 200)
	End Sub
End Class
End Namespace
