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

	' The grid step (shf55, mm) is asked for as balka asks its steps ("N - Шаг ...", shh_Click), and
	' the picture shown is made again with its grid.
	Private Sub ewe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ewe.Click
		Dim s As String = InputBox("Введите шаг сетки, мм", "Шаг сетки")
		If s = "" Then Exit Sub
		shf55 = VB6.Format(Math.Abs(Val(Replace(s, ",", "."))), "0")
		If Text = "Схемы" Then balka.p2_Click(balka.p2, New System.EventArgs())
		If Text = "Эпюра Q (т)" Then balka.p3_Click(balka.p3, New System.EventArgs())
		If Text = "Эпюра M (тм)" Then balka.p4_Click(balka.p4, New System.EventArgs())
		If Text = "Эпюра T (тм)" Then balka.p5_Click(balka.p5, New System.EventArgs())
	End Sub
End Class
End Namespace
