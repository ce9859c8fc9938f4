Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Seismic notice of SP 14 (Label1). balka waits until it is closed, which sets Module1.isyssoob1.
''' </summary>
Partial Friend Class syssoob
	Inherits System.Windows.Forms.Form
	Public WithEvents Label1 As System.Windows.Forms.Label

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Label1 = New System.Windows.Forms.Label With {.Dock = DockStyle.Fill}
		Controls.Add(Label1)
		ClientSize = New Size(480, 200)
		Text = "Сообщение программы"
		StartPosition = FormStartPosition.CenterScreen
	End Sub

	Private Sub syssoob_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Module1.isyssoob1 = 1
	End Sub
End Class
End Namespace
