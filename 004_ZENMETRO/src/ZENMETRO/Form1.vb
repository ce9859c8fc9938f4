Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Progress window of the command-line runs (wall, ton): a caption, a step text and a bar.
''' </summary>
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Callers write to these public controls directly; the form never updates them after layout.
	''' </summary>
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	''' <summary>
	''' The range stays at the default 0 to 100, so setting Value outside it throws.
	''' </summary>
	Public WithEvents PB1 As System.Windows.Forms.ProgressBar

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Label1 = New System.Windows.Forms.Label With {.Location = New Point(12, 9), .Size = New Size(360, 20)}
		Label2 = New System.Windows.Forms.Label With {.Location = New Point(12, 33), .Size = New Size(360, 20)}
		PB1 = New System.Windows.Forms.ProgressBar With {.Location = New Point(12, 58), .Size = New Size(360, 20)}
		Controls.AddRange(New Control() {Label1, Label2, PB1})
		ClientSize = New Size(384, 90)
		Text = "ZENMETRO"
		StartPosition = FormStartPosition.CenterScreen
	End Sub
End Class
End Namespace
