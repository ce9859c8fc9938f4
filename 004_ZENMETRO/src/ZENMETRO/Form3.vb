Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Report window: the calculations write their report into R1.
''' </summary>
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form
	Public WithEvents R1 As System.Windows.Forms.RichTextBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		R1 = New System.Windows.Forms.RichTextBox With {.Dock = DockStyle.Fill, .HideSelection = False}
		Controls.Add(R1)
		' The report is coloured (redss) before the form is shown; Mono's RichTextBox keeps that
		' only once its window exists, which asking for its handle makes.
		Dim h As IntPtr = R1.Handle
		ClientSize = New Size(700, 560)
		Text = "Отчет"
	End Sub
End Class
End Namespace
