Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Point torques (MS4) and concentrated moments (MS5) of the span being edited: columns value, position.
''' </summary>
Partial Friend Class Form4
	Inherits System.Windows.Forms.Form
	Public WithEvents MS4 As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents MS5 As AxMSFlexGridLib.AxMSFlexGrid

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		MS4 = New AxMSFlexGridLib.AxMSFlexGrid With {.Location = New Point(8, 8), .Size = New Size(260, 200)}
		MS5 = New AxMSFlexGridLib.AxMSFlexGrid With {.Location = New Point(276, 8), .Size = New Size(260, 200)}
		Controls.AddRange(New Control() {MS4, MS5})
		ClientSize = New Size(544, 216)
		Text = "Нагрузки"
	End Sub
End Class
End Namespace
