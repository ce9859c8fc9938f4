Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' Torsion of the beam scheme (Command9(4)): per span 6 to 12 its torques (MS4) and moments (MS5),
''' the span selector Option7, copies of balka's scheme and diagrams p2 to p5.
''' </summary>
Partial Friend Class formt
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer
	Public WithEvents Option7 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents MS4 As AxMSFlexGridArray.AxMSFlexGridArray
	Public WithEvents MS5 As AxMSFlexGridArray.AxMSFlexGridArray
	Public WithEvents p2, p3, p4, p5 As System.Windows.Forms.PictureBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Check6 As System.Windows.Forms.CheckBox

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Option7 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		MS4 = New AxMSFlexGridArray.AxMSFlexGridArray(components)
		MS5 = New AxMSFlexGridArray.AxMSFlexGridArray(components)
		For i As Short = 6 To 12
			Dim o As New System.Windows.Forms.RadioButton With {.Text = CStr(i - 6), .Location = New Point(8 + (i - 6) * 44, 8), .Size = New Size(40, 20)}
			Dim g4 As New AxMSFlexGridLib.AxMSFlexGrid With {.Location = New Point(8, 36), .Size = New Size(260, 120), .Visible = (i = 6)}
			Dim g5 As New AxMSFlexGridLib.AxMSFlexGrid With {.Location = New Point(276, 36), .Size = New Size(260, 120), .Visible = (i = 6)}
			Option7.SetIndex(o, i)
			MS4.SetIndex(g4, i)
			MS5.SetIndex(g5, i)
			Controls.AddRange(New Control() {o, g4, g5})
		Next
		p2 = New System.Windows.Forms.PictureBox With {.Location = New Point(8, 164), .Size = New Size(528, 80), .BackColor = Color.White}
		p3 = New System.Windows.Forms.PictureBox With {.Location = New Point(8, 248), .Size = New Size(528, 80), .BackColor = Color.White}
		p4 = New System.Windows.Forms.PictureBox With {.Location = New Point(8, 332), .Size = New Size(528, 80), .BackColor = Color.White}
		p5 = New System.Windows.Forms.PictureBox With {.Location = New Point(8, 416), .Size = New Size(528, 80), .BackColor = Color.White}
		Check6 = New System.Windows.Forms.CheckBox With {.Location = New Point(8, 504), .Size = New Size(300, 20)}
		Text4 = New System.Windows.Forms.TextBox With {.Visible = False}
		Controls.AddRange(New Control() {p2, p3, p4, p5, Check6, Text4})
		ClientSize = New Size(544, 532)
		Text = "Кручение"
	End Sub

	' balka is disabled while this window is open, so closing gives control back. The window only
	' hides, keeping what it holds, until balka writes "end" into Text4 at its own close.
	Private Sub formt_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		balka.Enabled = True
		Visible = False
		If Text4.Text <> "end" Then eventArgs.Cancel = True
	End Sub
End Class
End Namespace
