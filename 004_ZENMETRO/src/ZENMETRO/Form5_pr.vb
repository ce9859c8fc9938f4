Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Span lengths of the beam scheme (Command9(13)): one label and box per span 6 to 12.
''' </summary>
Partial Friend Class Form5_pr
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Boxes are keyed by span index 6 to 12, not from zero, so Text1(6) sits beside the label L0
	''' and index i lies at row i - 6.
	''' </summary>
	Public WithEvents Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Text1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		For i As Short = 6 To 12
			Dim l As New System.Windows.Forms.Label With {.Text = "L" & (i - 6) & ", м", .Location = New Point(12, 12 + (i - 6) * 26), .Size = New Size(60, 20)}
			Dim t As New System.Windows.Forms.TextBox With {.Location = New Point(76, 10 + (i - 6) * 26), .Size = New Size(80, 20)}
			Label1.SetIndex(l, i)
			Text1.SetIndex(t, i)
			Controls.AddRange(New Control() {l, t})
		Next
		ClientSize = New Size(170, 196)
		Text = "Пролеты"
		StartPosition = FormStartPosition.CenterScreen
	End Sub

	' balka is disabled while this window is open: closing gives control back.
	Private Sub Form5_pr_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Any way of closing, button or title bar, re-enables balka here.
		balka.Enabled = True
	End Sub
End Class
End Namespace
