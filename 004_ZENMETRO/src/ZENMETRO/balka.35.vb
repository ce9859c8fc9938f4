' Prepares and runs the bending calculation for one direction of a plate whose moments sit on form
' Fm4. mxras and myras follow the same steps and write the same shared fields: the larger support
' moment with its paired crc value, the span moment, the slab flag irejrpl, the strip width and
' the direction code. They then call modras and reset the flags afterwards. mrastt instead picks
' the governing direction from all four moments, asks for a maximum thickness and starts a full
' run through cmdrasch_Click. It then locks this form and shows Fm4.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	Public WithEvents Label12 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	
	Private Sub mxras()
		
		' Command7's click handler is run first whenever Combo1(1) is hidden.
		If Combo1(1).Visible = False Then Command7_Click(Command7, New System.EventArgs())
		
		qrmmax1 = Val(Fm4.Text3(0).Text)
		smx1 = " MXоп1"
		qrmmaxcrc3 = Val(Fm4.text3_15.Text)
		' The larger of the two support moments wins, and its crc value and label go with it; on a
		' tie the first support is kept.
		If Val(Fm4.Text3(1).Text) > qrmmax1 Then
			qrmmax1 = Val(Fm4.Text3(1).Text)
			smx1 = " MXоп2"
			qrmmaxcrc3 = Val(Fm4.text3_16.Text)
		End If
		qrmmax3 = Val(Fm4.Text3(4).Text)
		smx2 = " MXпр"
		qrmmaxcrc4 = Val(Fm4.text3_13.Text)
		
		' Slab mode needs item 3 unchecked on all four toolbars and both spans over five times
		' Text1(0). A zero Text1(0) makes each ratio infinite for a positive span.
		If CType(Fm4.Tb1(0).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(1).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(2).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(3).Items.Item(3), ToolStripButton).Checked = False And Val(Fm4.Text3(6).Text) / Val(Text1(0).Text) > 5 And Val(Fm4.Text3(8).Text) / Val(Text1(0).Text) > 5 Then
			irejrpl = 1
		Else
			irejrpl = 0
		End If
		' Ch4 overrides the check above and always forces beam mode.
		If Fm4.Ch4.Checked Then irejrpl = 0
		
		If irejrpl = 1 And Command4.Text = "Балка" Then Command4.Text = "Плита"
		If irejrpl = 0 And Command4.Text = "Плита" Then Command4.Text = "Балка"
		' With Op1 unchecked, each moment is scaled by the Text3(8) width in metres. For example,
		' 1500 gives a factor of 1.5, so a moment of 20 becomes 30 and Text1(1) shows "1.5". With
		' Op1 checked, the values stay per unit width.
		If Fm4.Op1.Checked = False Then
			qrmmax1 = qrmmax1 * Val(Fm4.Text3(8).Text) / 1000
			qrmmax3 = qrmmax3 * Val(Fm4.Text3(8).Text) / 1000
			Text1(1).Text = VB6.Format(Val(Fm4.Text3(8).Text) / 1000, "0.0##")
			qrmmaxcrc3 = qrmmaxcrc3 * Val(Fm4.Text3(8).Text) / 1000
			qrmmaxcrc4 = qrmmaxcrc4 * Val(Fm4.Text3(8).Text) / 1000
		Else
			Text1(1).Text = "1.0"
			
		End If
		
		qpril1 = Val(Fm4.Text3(6).Text) / 1000
		
		If Fm4.Op1.Checked = False Then
			Text1(16).Text = VB6.Format(Val(Fm4.Text3(7).Text) * Val(Fm4.Text3(8).Text) / 1000, "0")
			Text1(26).Text = VB6.Format(Val(Fm4.Text3(7).Text) * Val(Fm4.Text3(8).Text) / 1000, "0")
		Else 
			Text1(16).Text = VB6.Format(Val(Fm4.Text3(7).Text), "0")
			Text1(26).Text = VB6.Format(Val(Fm4.Text3(7).Text), "0")
		End If
		
		' The shared direction codes must be set before modras runs, and ktipras and irejrpl are
		' cleared afterwards so later runs start in plain beam mode.
		krplnam = 1
        ktipras = 1 '1-MX
		modras()
		ktipras = 0
		
		irejrpl = 0
		
	End Sub
	
	Private Sub myras()
		
		If Combo1(1).Visible = False Then Command7_Click(Command7, New System.EventArgs())
		
		qrmmax1 = Val(Fm4.Text3(2).Text)
		smx1 = " MYоп1"
		qrmmaxcrc3 = Val(Fm4.text3_17.Text)
		If Val(Fm4.Text3(3).Text) > qrmmax1 Then
			qrmmax1 = Val(Fm4.Text3(3).Text)
			smx1 = " MYоп2"
			qrmmaxcrc3 = Val(Fm4.text3_18.Text)
		End If
		qrmmax3 = Val(Fm4.Text3(5).Text)
		smx2 = " MYпр"
		qrmmaxcrc4 = Val(Fm4.text3_14.Text)
		
		' This is the same test as in mxras: both spans are still measured against Text1(0).
		If CType(Fm4.Tb1(0).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(1).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(2).Items.Item(3), ToolStripButton).Checked = False And CType(Fm4.Tb1(3).Items.Item(3), ToolStripButton).Checked = False And Val(Fm4.Text3(6).Text) / Val(Text1(0).Text) > 5 And Val(Fm4.Text3(8).Text) / Val(Text1(0).Text) > 5 Then
			irejrpl = 1
		Else 
			irejrpl = 0
		End If
		If Fm4.Ch4.Checked Then irejrpl = 0
		
		If irejrpl = 1 And Command4.Text = "Балка" Then Command4.Text = "Плита"
		If irejrpl = 0 And Command4.Text = "Плита" Then Command4.Text = "Балка"
		' For the Y direction the roles of the two widths are swapped: Text3(6) scales the moments
		' and Text3(8) becomes qpril1.
		If Fm4.Op1.Checked = False Then
			qrmmax1 = qrmmax1 * Val(Fm4.Text3(6).Text) / 1000
			qrmmax3 = qrmmax3 * Val(Fm4.Text3(6).Text) / 1000
			Text1(1).Text = VB6.Format(Val(Fm4.Text3(6).Text) / 1000, "0.0##")
			qrmmaxcrc3 = qrmmaxcrc3 * Val(Fm4.Text3(6).Text) / 1000
			qrmmaxcrc4 = qrmmaxcrc4 * Val(Fm4.Text3(6).Text) / 1000
		Else
			Text1(1).Text = "1.0"
		End If
		
		qpril1 = Val(Fm4.Text3(8).Text) / 1000
		
		If Fm4.Op1.Checked = False Then
			Text1(16).Text = VB6.Format(Val(Fm4.Text3(7).Text) * Val(Fm4.Text3(6).Text) / 1000, "0")
			Text1(26).Text = VB6.Format(Val(Fm4.Text3(7).Text) * Val(Fm4.Text3(6).Text) / 1000, "0")
		Else 
			Text1(16).Text = VB6.Format(Val(Fm4.Text3(7).Text), "0")
			Text1(26).Text = VB6.Format(Val(Fm4.Text3(7).Text), "0")
		End If
		
		krplnam = 2
        ktipras = 2 '2-MY
		
		modras()
		
		ktipras = 0
		
		irejrpl = 0
		
	End Sub
	
	Private Sub mrastt()
		Dim a, b As Double
        Dim s1, s2, s3 As String
		
		If Combo1(1).Visible = False Then Command7_Click(Command7, New System.EventArgs())
		
		qrmmax1 = Val(Fm4.Text3(0).Text)
		If Val(Fm4.Text3(1).Text) > qrmmax1 Then qrmmax1 = Val(Fm4.Text3(1).Text)
		qrmmax3 = Val(Fm4.Text3(4).Text)
		a = Val(Fm4.Text3(2).Text)
		If Val(Fm4.Text3(3).Text) > a Then a = Val(Fm4.Text3(3).Text)
		b = Val(Fm4.Text3(5).Text)
		
		' These If statements run in order, so on a tie the later ones win. If a Y moment equals
		' the largest X moment, lrpodsdp ends as 2.
		If qrmmax1 >= qrmmax3 And qrmmax1 >= a And qrmmax1 >= b Then lrpodsdp = 1
		If qrmmax3 >= qrmmax1 And qrmmax3 >= a And qrmmax3 >= b Then lrpodsdp = 1
		If a >= qrmmax1 And a >= qrmmax3 And a >= b Then lrpodsdp = 2
		If b >= qrmmax1 And b >= qrmmax3 And b >= a Then lrpodsdp = 2
		If lrpodsdp = 1 Then
			Text1(1).Text = VB6.Format(Val(Fm4.Text3(8).Text) / 1000, "0.0##")
		Else 
			Text1(1).Text = VB6.Format(Val(Fm4.Text3(6).Text) / 1000, "0.0##")
		End If
		' The check states are kept as strings under Option Strict Off and converted back at the
		' end, so the user's choices survive the forced run.
		s1 = xxx1.Checked
		xxx1.Checked = True
		s2 = xxx2.Checked
		xxx2.Checked = True
		' The thickness prompt appears only when TextBox37 is empty. Otherwise the limit is read
		' from Text7(36) without asking.
		If TextBox37.Text = "" Then 
			s3 = InputBox("Задайте МАХ допустимую толщину плиты, мм", "Подбор толщины плиты", "1000")
            ' A cancelled prompt returns an empty string and skips the calculation, but the
            ' cleanup below still runs.
            If s3 = "" Then GoTo metka1
            Text7(36).Text = s3
		Else 
			s3 = Text7(36).Text
		End If
		irejrpl = 1
		' The millimetre value is stored in metres, so 1000 becomes "1.0" and 1500 becomes "1.5".
		Text1(0).Text = VB6.Format(System.Math.Abs(Val(s3)) / 1000, "0.0")
		dfr.Checked = True
		efr.Checked = True
		cmdrasch_Click(cmdrasch.Item(0), New System.EventArgs())
metka1: 
		rasch_prolet.Visible = False
		cmdrasch.Item(1).Visible = False
		cmdrasch.Item(0).Visible = False
		cmd2.Visible = True
		cmd2.Refresh()
		Command7.Enabled = False
		ere.Enabled = False
		lrpodsdp = 0
		xxx1.Checked = s1
		xxx2.Checked = s2
		If Fm4.Ch2.Checked And Val(Text1(0).Text) * 1000 <> Val(Fm4.Label12.Text) And TextBox37.Text <> "vvvv" Then TextBox37.Text = "vvv"
		' And binds tighter than Or, so "vvvv" clears TextBox37 whatever the state of Ch2.
		If Fm4.Ch2.Checked And Val(Text1(0).Text) * 1000 = Val(Fm4.Label12.Text) Or TextBox37.Text = "vvvv" Then TextBox37.Text = ""
		Fm4.Show()
		' This form stays disabled while Fm4 is shown.
		Me.Enabled = False
		irejrpl = 0
		
	End Sub
End Class
End Namespace
