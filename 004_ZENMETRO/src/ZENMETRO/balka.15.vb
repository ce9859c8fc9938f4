' Menu handlers of the beam form that take design settings from the user and keep dependent menu
' items consistent. Every numeric prompt follows the same pattern. A comma is turned into a point
' so Val can read it, then the value is formatted, then any comma the culture puts back is turned
' into a point again, and zero is refused before the value goes into the item's caption. Choosing
' a concrete item in m, or changing yb, stores an index in kbet and then calls meny. Deflection
' and fire-resistance checks can only be switched on while their prerequisite items are checked.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Menu item array of concrete choices; m_Click uses the clicked index, and kur_Click searches
	''' indexes 1 to 16 for the checked one.
	''' </summary>
	Public WithEvents m As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	
	Public Sub kur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kur.Click
		
		Dim strvalue As String
		Dim j As Short
		
		
		strvalue = InputBox("Введите значение коэффициента условий работы для Rb и Rbt", "Бетон", "")
		If strvalue = "" Then Exit Sub
		' Val stops at a comma, so "0,9" is rewritten as "0.9"; only the first comma is replaced.
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		
		' Format can write the culture's decimal separator, so the comma check is repeated; one
		' decimal is kept, e.g. "0.94" gives "0.9".
		strvalue = VB6.Format(Val(strvalue), "0.0")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		
		
		' Non-numeric input such as "abc" also ends here, since Val gives 0 and Format gives
		' "0.0".
		If Val(strvalue) = 0 Then Exit Sub
		kur.Text = strvalue & " - Коэффициент условий работы (yb)"
		' If none of items 1 to 16 is checked, the loop ends with j = 17, so kbet becomes 17, the
		' index that m_Click treats specially.
		For j = 1 To 16
			sys9 = sys8
			If m(j).Checked = True Then
				Exit For
			End If
		Next 
		kbet = j
		meny()
		
		
	End Sub
	
	Private Sub Label11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
	End Sub
	
	Private Sub Label17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label17.Click
		' Clicking the label acts as a click on the mnvrprt menu item.
		mnvrprt_Click(mnvrprt, New System.EventArgs())
	End Sub
	
	Public Sub m_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m.Click
		Dim Index As Short = m.GetIndex(eventSender)
		sys9 = sys8
		kbet = Index
		meny()
		
		' Items 0, 2 and 4 of hthy are usable only for concrete item 17 and are disabled for every
		' other choice.
		If kbet = 17 Then
			hthy(0).Enabled = True
			hthy(2).Enabled = True
			hthy(4).Enabled = True
		Else
			hthy(0).Enabled = False
			hthy(2).Enabled = False
			hthy(4).Enabled = False
		End If
		
	End Sub
	Public Sub mksewji_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mksewji.Click
		
		Dim strvalue As String
		Dim j As Short
		
		strvalue = InputBox("Введите значение МАХ допустимой ширины продолжительного раскрытия трещины, мм", "Трещины", "")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		sys9 = sys8
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		' At most two decimals: "0,3" becomes "0.3" and "0.456" becomes "0.46".
		strvalue = VB6.Format(Val(strvalue), "0.0#")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		' A cancelled or empty prompt has already become "0.0" through Val and Format, so the zero
		' test is what exits here and the caption keeps its old value.
		If strvalue = "" Or Val(strvalue) = 0 Then Exit Sub
		
		mksewji.Text = strvalue & " (мм) - Допустимая ширина продолжительного раскрытия (метал. арматура)"
	End Sub
	Public Sub mksewji1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mksewji1.Click
		
		Dim strvalue As String
		Dim j As Short
		
		strvalue = InputBox("Введите значение МАХ допустимой ширины непродолжительного раскрытия трещины, мм", "Трещины", "")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		sys9 = sys8
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		strvalue = VB6.Format(Val(strvalue), "0.0#")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		' Same rule as the long-term width: empty or zero input leaves the caption unchanged.
		If strvalue = "" Or Val(strvalue) = 0 Then Exit Sub
		
		mksewji1.Text = strvalue & " (мм) - Допустимая ширина непродолжительного раскрытия (метал. арматура)"
	End Sub
	' K divides the design forces into service forces in the crack, deflection and fire reports
	' (Val reads it from the front of the caption), so zero is refused as in mksewji_Click.
	Public Sub kprklkf1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kprklkf1.Click
		
		Dim strvalue As String
		Dim j As Short
		
		strvalue = InputBox("Введите значение коэффициента (усредненного) приведения расчетных нагрузок к нормативным К", "Трещины", "")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		' Up to three decimals, e.g. "1,15" becomes "1.15".
		strvalue = VB6.Format(Val(strvalue), "0.0##")
		j = InStr(1, strvalue, ",", CompareMethod.Text)
		
		If j > 0 Then strvalue = Microsoft.VisualBasic.Left(strvalue, j - 1) & "." & Microsoft.VisualBasic.Right(strvalue, Len(strvalue) - j)
		If strvalue = "" Or Val(strvalue) = 0 Then Exit Sub
		
		kprklkf1.Text = strvalue & " - Коэффициент (усредненный) приведения расчетных нагрузок к нормативным К"
	End Sub
	' kprklkf(2), "ls <= 40*ds и ls <= 40см", is read by the crack spacing: a click switches it.
	Public Sub kprklkf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kprklkf.Click
		Dim Index As Short = kprklkf.GetIndex(eventSender)
		' Other indexes of the array are left unchanged.
		If Index = 2 Then kprklkf(2).Checked = Not kprklkf(2).Checked
	End Sub
	Public Sub mn_progib_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mn_progib.Click
		Dim Index As Short = mn_progib.GetIndex(eventSender)
		
		' Switching deflection off also disables fot75, fot50 and fot40; switching it on needs
		' mnvrprt checked and re-enables them.
		If Index = 0 Then
			If mn_progib(0).Checked = True Then
				mn_progib(0).Checked = False
				fot75.Enabled = False
				fot50.Enabled = False
				fot40.Enabled = False
			ElseIf mnvrprt.Checked = False Then 
				MsgBox("Расчет на прогиб выполняется при включенном расчете на трещинообразование", MsgBoxStyle.Information, "Расчет на прогиб")
				Exit Sub
			Else
				mn_progib(0).Checked = True
				fot75.Enabled = True
				fot50.Enabled = True
				fot40.Enabled = True
			End If
		End If
		
		' Fire resistance can be checked only while dfr is checked; unchecking it has no
		' prerequisite.
		If Index = 1 Then
			If mn_progib(1).Checked = True Then
				mn_progib(1).Checked = False
			ElseIf dfr.Checked = False Then 
				MsgBox("Расчет по огнестойкости выполняется при включенном расчете на продольное армирование", MsgBoxStyle.Information, "Расчет на прогиб")
			Else
				mn_progib(1).Checked = True
			End If
		End If
		
	End Sub
	
	Public Sub mnuplt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuplt.Click
		' qrmmaxcrc3 is reset before Fm4 opens, and this form is disabled while Fm4 is shown and
		' activated.
		qrmmaxcrc3 = 0
		Me.Enabled = False
		Fm4.Opacity = 100
		Fm4.Visible = True
		Fm4.Show()
		Fm4.Activate()
		sys9 = sys8
		
	End Sub
	
End Class
End Namespace
