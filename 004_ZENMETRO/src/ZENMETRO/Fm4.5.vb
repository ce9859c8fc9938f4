' Blinks Label9 on each Timer2 tick by swapping its text color between OLE color 192 and Frame6's
' background, hiding and showing it in turn.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace ZENMETRO
Partial Friend Class Fm4
	Inherits System.Windows.Forms.Form
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		If System.Drawing.ColorTranslator.ToOle(Label9.ForeColor) = 192 Then
			Label9.ForeColor = Frame6.BackColor
		ElseIf System.Drawing.ColorTranslator.ToOle(Label9.ForeColor) = System.Drawing.ColorTranslator.ToOle(Frame6.BackColor) Then 
			Label9.ForeColor = System.Drawing.ColorTranslator.FromOle(192)
		End If
	End Sub
End Class
End Namespace
