' Menu and option handlers for the balka form. Most of them flip check marks in exclusive groups
' or toggles, or read a number from an InputBox and write it back into a menu caption with a dot
' as the decimal separator; many also copy sys8 into sys9 when a setting changes. meny refills
' Text1(5), Text1(6) and Text20 to Text22 from kbet, scales the first two by kur, sets the creep
' caption from qkpb and calls stat, and the fot items choose its qkpb row. balka_Activated starts
' the command-line batch modes once and then handles a code in TextBox38, which
' TextBox38_TextChanged queues it to read. ergr and errtg switch between two modes that lock or
' unlock Text1(30) and Text1(35).
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' erfref and fdwef form a pair. Clicking the checked erfref does nothing, and fdwef_Click acts
	''' only while erfref is checked, so exactly one of the two stays checked.
	''' </summary>
	Sub erfref_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles erfref.Click
		If erfref.Checked = True Then Exit Sub
		erfref.Checked = True
		fdwef.Checked = False
	End Sub
	''' <summary>
	''' Selects the ergr mode and undoes errtg_Click. kchr and kchs are set to -1, which makes a
	''' later errtg_Click leave Text1(30) and Text1(35) read-only.
	''' </summary>
	Sub ergr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ergr.Click
        Dim i As Short
        ergr.Checked = True
		sys9 = sys8
		errtg.Checked = False
		arz.Enabled = True
		kchr = -1
		kchs = -1
		' With the transverse-reinforcement caption on Frame2, the handler only recalculates: the
		' Option3 buttons and the two fields are left as they are.
		If Frame2.Text = "Армирование (поперечка)" Then
			Call stat()
		Else
			' Clears all 16 Option3 buttons (0 to 15) before stat runs.
			For i = 0 To 15
				Option3(i).Checked = False
			Next i
			Call stat()
			If iredd = 0 Then Call zapoma()
			
			' Greys out Text1(30) and Text1(35) using the VB6 system-colour code and fills them
			' with "-", since they take no input in this mode.
			Text1(30).BackColor = VB6.TranslateColor(&H8000000F)
			Text1(35).BackColor = VB6.TranslateColor(&H8000000F)
			Text1(30).ReadOnly = True
			Text1(35).ReadOnly = True
			Text1(35).Text = "-"
			Text1(30).Text = "-"
			' ergr.Checked is already True here, so the test turns on the fixed-bar-count setting
			' (www) only when Text1(20) and Text1(25) differ numerically, dfr and arz are checked,
			' kpod is 0 and www is still off. Equal values, such as "25" and "25.0", leave www
			' unchanged.
			If Val(Text1(20).Text) <> Val(Text1(25).Text) And (www.Checked = False) And (ergr.Checked) And (dfr.Checked) And (kpod = 0) And (arz.Checked = True) Then
				www.Checked = True
				qqq.Checked = False
				MsgBox("При зеркальном армировании и разных защитных слоях включена настройка 'Количество стержней неизменно при корректировке размеров сечения и значений защитных слоев'", MsgBoxStyle.Information, "Зеркальное армирование")
			End If
		End If
	End Sub
	''' <summary>
	''' Selects the errtg mode and disables arz. Text1(30) and Text1(35) are reopened only when kchr
	''' or kchs is at least 0, taking the colour of Text1(20) or Text1(25).
	''' </summary>
	Sub errtg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles errtg.Click
		errtg.Checked = True
		sys9 = sys8
		ergr.Checked = False
		arz.Enabled = False
		Call stat()
		If iredd = 0 Then Call zapoma()
		' hkdj_Click toggles, so it is called only while hkdj is unchecked, which turns hkdj on
		' and hkdjs off.
		If hkdj.Checked = False Then Call hkdj_Click(hkdj, New System.EventArgs())
		If kchr >= 0 Then
			Text1(30).BackColor = Text1(20).BackColor
			Text1(30).ReadOnly = False
		End If
		If kchs >= 0 Then
			Text1(35).BackColor = Text1(25).BackColor
			Text1(35).ReadOnly = False
		End If
	End Sub
	''' <summary>
	''' f120 to f500 and fzad form one exclusive group of eight items. Each handler acts only when
	''' its item is unchecked: it checks that item and clears the other seven. Clicking the checked
	''' item changes nothing, so one item always stays checked.
	''' </summary>
	Sub f120_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f120.Click
		If f120.Checked = False Then
			f120.Checked = True
			f150.Checked = False
			f200.Checked = False
			f250.Checked = False
			f300.Checked = False
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f150_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f150.Click
		If f150.Checked = False Then
			f120.Checked = False
			f150.Checked = True
			f200.Checked = False
			f250.Checked = False
			f300.Checked = False
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f200_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f200.Click
		If f200.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = True
			f250.Checked = False
			f300.Checked = False
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f250_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f250.Click
		If f250.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = False
			f250.Checked = True
			f300.Checked = False
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f300_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f300.Click
		If f300.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = False
			f250.Checked = False
			f300.Checked = True
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f400_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f400.Click
		If f400.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = False
			f250.Checked = False
			f300.Checked = False
			f400.Checked = True
			f500.Checked = False
			fzad.Checked = False
		End If
	End Sub
	Sub f500_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f500.Click
		If f500.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = False
			f250.Checked = False
			f300.Checked = False
			f400.Checked = False
			f500.Checked = True
			fzad.Checked = False
		End If
	End Sub
	''' <summary>
	''' fot75, fot50 and fot40 are exclusive. Each handler calls meny, which reads qkpb row 1, 2 or
	''' 3 respectively for the creep caption.
	''' </summary>
	Sub fot75_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fot75.Click
		fot75.Checked = True
		fot50.Checked = False
		fot40.Checked = False
		Call meny()
	End Sub
	Sub fot50_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fot50.Click
		fot50.Checked = True
		fot75.Checked = False
		fot40.Checked = False
		Call meny()
	End Sub
	Sub fot40_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fot40.Click
		fot40.Checked = True
		fot50.Checked = False
		fot75.Checked = False
		Call meny()
	End Sub
	''' <summary>
	''' Same exclusive pattern as f120_Click, with fzad as the selected item.
	''' </summary>
	Sub fzad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fzad.Click
		If fzad.Checked = False Then
			f120.Checked = False
			f150.Checked = False
			f200.Checked = False
			f250.Checked = False
			f300.Checked = False
			f400.Checked = False
			f500.Checked = False
			fzad.Checked = True
		End If
	End Sub
	''' <summary>
	''' Unlike the other handlers, fdf_Click and fdgdt_Click carry no Handles clause.
	''' </summary>
	Private Sub fdf_Click()
		Dim file1 As String
		
		file1 = shomedir & "help_bl.pdf"
		' The system's opener (xdg-open) shows the PDF in its viewer. shomedir must end with a path
		' separator, since the file name is appended directly.
		Process.Start("xdg-open", """" & file1 & """")
	End Sub
	Private Sub fdgdt_Click()
		' The system's opener (xdg-open) shows the site in its browser.
		Process.Start("xdg-open", "http://" & "www.beamdesign.example")
	End Sub
	''' <summary>
	''' Only switches to fdwef while erfref is checked. Otherwise fdwef is already the checked one
	''' and the click is ignored.
	''' </summary>
	Sub fdwef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fdwef.Click
		If erfref.Checked = True Then
			erfref.Checked = False
			fdwef.Checked = True
		End If
	End Sub
	' Runs when balka is first shown and whenever it becomes the active window again, as VB6's
	' Form_Activate did (without a window manager Mono raises no Activated, so Shown joins too).
	Private Sub balka_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
		' IsInitializing is set before any early exit, so balka_Resize acts on every activation,
		' including those that leave at the i_obrovik test.
		IsInitializing = True
		
		If i_obrovik = 1 Then Exit Sub
		' Command7 runs only once per session, and only when the program was started without
		' command-line arguments. The batch runs start here too: "wall" and "ton" read 1.rms, write
		' 1.rmo and end the program; "svaya" takes given forces (Command1) as they do, then runs
		' svaya for each message of its companion (Timer13).
		If ifz = 0 And Command() = "" Then
			Call Command7_Click(Command7, New System.EventArgs())
			ifz = 1
		End If
		If ifz = 0 And Command() = "svaya" Then ifz = 1 : Command1_Click(Command1, New System.EventArgs())
		If ifz = 0 And Command() = "wall" Then ifz = 1 : wall()
		If ifz = 0 And Command() = "ton" Then ifz = 1 : ton()
		' Any pending code from Fm4 first clears toolbar buttons 2 to 4. Each branch then presses
		' button 1 and sets iogne to 4.
		If TextBox38.Text <> "" Then
			_Toolbar4_Button2.Checked = False
			_Toolbar4_Button3.Checked = False
			_Toolbar4_Button4.Checked = False
		End If
		' Code "1" clears TextBox38 before the calculation, so the "2" and "3" tests below fail
		' and a later activation does not repeat it. If Fm4.Ch3 is checked, ere2 runs with
		' lrpodsdp = 1; otherwise mxras runs.
		If TextBox38.Text = "1" Then
			
			Call Toolbar4_ButtonClick(_Toolbar4_Button1, New System.EventArgs())
			TextBox38.Text = ""
			
			Text1(8).Text = ""
			iogne = 4
			If Not Fm4.Ch3.Checked Then Call mxras()
			If Fm4.Ch3.Checked Then
				lrpodsdp = 1
				Call ere2()
			End If
		End If
		' Code "2" follows the same path as "1", with myras, or ere2 with lrpodsdp = 2.
		If TextBox38.Text = "2" Then
			Call Toolbar4_ButtonClick(_Toolbar4_Button1, New System.EventArgs())
			TextBox38.Text = ""
			
			Text1(8).Text = ""
			iogne = 4
			If Not Fm4.Ch3.Checked Then Call myras()
			If Fm4.Ch3.Checked Then
				lrpodsdp = 2
				Call ere2()
			End If
		End If
		' Code "3" has no Fm4.Ch3 choice and always ends in mrastt.
		If TextBox38.Text = "3" Then
			Call Toolbar4_ButtonClick(_Toolbar4_Button1, New System.EventArgs())
			iogne = 4
			TextBox38.Text = ""
			
			Call mrastt()
		End If
	End Sub
	' Fm4 leaves its design mode here and hides. As VB6 ran Form_Activate after Fm4's balka.Show,
	' balka_Activated runs once Fm4's click is done, also where no window manager activates balka.
	Private Sub TextBox38_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox38.TextChanged
		' Clearing TextBox38 in balka_Activated raises this event again with empty text, which the
		' test skips, so no second activation is queued.
		If TextBox38.Text <> "" Then BeginInvoke(New EventHandler(AddressOf balka_Activated), Me, EventArgs.Empty)
	End Sub
	''' <summary>
	''' Acts only after balka_Activated has set IsInitializing. Any error jumps to label 4 and is
	''' ignored.
	''' </summary>
	Private Sub balka_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		If IsInitializing = False Then Exit Sub
		On Error GoTo 4
		Dim s1 As String
		Dim s2 As String
		
		
		' Str adds a leading space to positive numbers, so a 800 by 600 screen yields " 800" and "
		' 600". That exact size keeps the form as it is; any other size gets a height of 710
		' pixels and a width of kfw twips converted to pixels.
		s1 = Str(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)
		s2 = Str(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
		
		
		
		If s1 = " 800" And s2 = " 600" Then Exit Sub
		Me.Height = 710
		Me.Width = VB6.TwipsToPixelsX(kfw)
		Exit Sub
4:
	End Sub
	Private Sub balka_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs)
	End Sub
	Private Sub m25_Click()
	End Sub
	''' <summary>
	''' The fields are rebuilt from scratch on each call, so scaling by kur does not compound. Menu
	''' items m(1) to m(17) are checked so that only m(kbet) shows a mark.
	''' </summary>
	Private Sub meny()
        Dim i As Short
        kur.Enabled = True
		For i = 1 To 17
			If kbet = i Then
				m(i).Checked = True
			Else
				m(i).Checked = False
			End If
		Next i
		' kbet = 17 unlocks the five fields and kur, asks the user to adjust the hthy values, and
		' returns without changing any field text or caption.
		If kbet = 17 Then
			Text1(5).ReadOnly = False
			Text1(6).ReadOnly = False
			Text20.ReadOnly = False
			Text21.ReadOnly = False
			Text22.ReadOnly = False
			kur.Enabled = False
			MsgBox("Не забудьте скорректировать коэффициент ползучести бетона (фb,cr) (используется только при расчете по прогибу), значение относительных деформаций сжатого бетона (eb2) и характеристику сжатой зоны бетона (w).", MsgBoxStyle.Information, "Данные по бетону")
			Call stat()
			Exit Sub
		End If
		' Only kbet = 1 and kbet = 14 copy sys8 to sys9. kbet 1 to 4 and 6 keep the previous
		' Text20 to Text22 text.
		If kbet = 1 Then
			sys9 = sys8
			Text1(5).Text = "13.3"
			Text1(6).Text = "1.84"
		ElseIf kbet = 2 Then 
			Text1(5).Text = "19.4"
			Text1(6).Text = "2.34"
		ElseIf kbet = 3 Then 
			Text1(5).Text = "25.5"
			Text1(6).Text = "3.33"
		ElseIf kbet = 4 Then 
			Text1(5).Text = "40.8"
			Text1(6).Text = "4.39"
		ElseIf kbet = 5 Then 
			Text1(5).Text = "61.2"
			Text1(6).Text = "5.7"
			Text20.Text = "194000"
			Text21.Text = "8.7"
			Text22.Text = "76.5"
		ElseIf kbet = 6 Then 
			Text1(5).Text = "68.5"
			Text1(6).Text = "6.01"
		ElseIf kbet = 7 Then 
			Text1(5).Text = "86.6"
			Text1(6).Text = "7.6"
			Text20.Text = "245000"
			Text21.Text = "11.2"
			Text22.Text = "112"
		ElseIf kbet = 8 Then 
			Text1(5).Text = "117"
			Text1(6).Text = "9.2"
			Text20.Text = "280000"
			Text21.Text = "13.8"
			Text22.Text = "153"
		ElseIf kbet = 9 Then 
			Text1(5).Text = "148"
			Text1(6).Text = "10.7"
			Text20.Text = "306000"
			Text21.Text = "15.8"
			Text22.Text = "188"
		ElseIf kbet = 10 Then 
			Text1(5).Text = "173"
			Text1(6).Text = "11.7"
			Text20.Text = "331000"
			Text21.Text = "17.8"
			Text22.Text = "224"
		ElseIf kbet = 11 Then 
			Text1(5).Text = "199"
			Text1(6).Text = "13.3"
			Text20.Text = "352000"
			Text21.Text = "19.9"
			Text22.Text = "260"
		ElseIf kbet = 12 Then 
			Text1(5).Text = "224"
			Text1(6).Text = "14.3"
			Text20.Text = "367000"
			Text21.Text = "21.4"
			Text22.Text = "296"
		ElseIf kbet = 13 Then 
			Text1(5).Text = "255"
			Text1(6).Text = "15.3"
			Text20.Text = "377000"
			Text21.Text = "22.9"
			Text22.Text = "326"
		ElseIf kbet = 14 Then 
			sys9 = sys8
			Text1(5).Text = "280"
			Text1(6).Text = "16.3"
			Text20.Text = "387000"
			Text21.Text = "25.0"
			Text22.Text = "367"
		ElseIf kbet = 15 Then 
			Text1(5).Text = "306"
			Text1(6).Text = "17.3"
			Text20.Text = "398000"
			Text21.Text = "26.5"
			Text22.Text = "403"
		ElseIf kbet = 16 Then 
			Text1(5).Text = "336"
			Text1(6).Text = "18.3"
			Text20.Text = "403000"
			Text21.Text = "28.0"
			Text22.Text = "438"
		End If
        Dim koi As Short
        ' The creep-table column is kbet - 5; B2 to B5, which table 6.12 does not list, read
        ' column 1 (B10) as B12.5 does. For example, kbet = 9 reads column 4.
        koi = kbet - 5
		If kbet <= 5 Then koi = 1
		Dim kans As String
        Dim kansi As Short
        ' VB6.Format follows the current culture and may write a comma. Val reads only a dot, so
        ' the first comma is replaced: a culture giving "1,6" becomes "1.6".
        If fot75.Checked = True Then kans = VB6.Format(qkpb(1, koi), "0.0#")
		If fot50.Checked = True Then kans = VB6.Format(qkpb(2, koi), "0.0#")
		If fot40.Checked = True Then kans = VB6.Format(qkpb(3, koi), "0.0#")
		kansi = InStr(1, kans, ",", CompareMethod.Text)
		If kansi > 0 Then kans = Strings.Left(kans, kansi - 1) & "." & Strings.Right(kans, Len(kans) - kansi)
		hthy(0).Text = kans & " - Коэффициент ползучести бетона (фb,cr - табл.6.12 СП63.13330.21012)"
		' hthy(2) is reset on every call, while a value typed into hthy(4) is kept.
		hthy(2).Text = "0.0035 - Относительные деформации сжатого бетона (Eb2 - п.6.1.20 СП63.13330.2012)"
		Text1(5).ReadOnly = True
		Text1(6).ReadOnly = True
		Text20.ReadOnly = True
		Text21.ReadOnly = True
		Text22.ReadOnly = True
		' Scales the two table values by kur and rounds them to two places. For kbet = 3 and kur
		' "0.9", 25.5 becomes 22.95 and 3.33 gives 2.997, which becomes "3.00", with any comma
		' then turned into a dot.
		Text1(5).Text = VB6.Format(Val(Text1(5).Text) * Val(kur.Text), "0.00")
		Text1(6).Text = VB6.Format(Val(Text1(6).Text) * Val(kur.Text), "0.00")
		kans = Text1(5).Text
		kansi = InStr(1, kans, ",", CompareMethod.Text)
		If kansi > 0 Then kans = Strings.Left(kans, kansi - 1) & "." & Strings.Right(kans, Len(kans) - kansi)
		Text1(5).Text = kans
		kans = Text1(6).Text
		kansi = InStr(1, kans, ",", CompareMethod.Text)
		If kansi > 0 Then kans = Strings.Left(kans, kansi - 1) & "." & Strings.Right(kans, Len(kans) - kansi)
		Text1(6).Text = kans
		Call stat()
	End Sub
	Private Sub frgh_Click()
	End Sub
	''' <summary>
	''' sys9 is updated before the input is checked, so cancelling still copies sys8.
	''' </summary>
	Sub fzad1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fzad1.Click
        Dim sns As String
        Dim kansi As Short
        sns = InputBox("Введите значение МАХ допустимого прогиба, мм", "Прогиб")
		kansi = InStr(1, sns, ",", CompareMethod.Text)
		sys9 = sys8
		If kansi > 0 Then sns = Strings.Left(sns, kansi - 1) & "." & Strings.Right(sns, Len(sns) - kansi)
		' Empty or non-numeric input formats to "0.0" and is then rejected by the zero test,
		' leaving the caption unchanged.
		sns = VB6.Format(Val(sns), "0.0")
		kansi = InStr(1, sns, ",", CompareMethod.Text)
		If kansi > 0 Then sns = Strings.Left(sns, kansi - 1) & "." & Strings.Right(sns, Len(sns) - kansi)
		If sns = "" Or Val(sns) = 0 Then Exit Sub
		fzad1.Text = sns & " (мм) - Заданный прогиб"
	End Sub
	''' <summary>
	''' Cancel or empty input leaves before sys9 is touched. The caption keeps the input as typed,
	''' with only its first comma turned into a dot; it is not reformatted.
	''' </summary>
	Sub gs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gs.Click
        Dim gss As String
        Dim kansi As Short
        gss = InputBox("Введите значение Gsc,u см. п.3.14 стр.22 пособия к СНиП 2.03.01-84", "Значение Gsc,u")
		If gss = "" Then Exit Sub
		sys9 = sys8
		kansi = InStr(1, gss, ",", CompareMethod.Text)
		If kansi > 0 Then gss = Strings.Left(gss, kansi - 1) & "." & Strings.Right(gss, Len(gss) - kansi)
		If Val(gss) = 0 Then
			MsgBox("Значение Gsc,u не может быть равно нулю !", MsgBoxStyle.Critical, "Ошибочный ввод данных")
			Exit Sub
		End If
		gs.Text = gss & " кг/см2 (Gsc,u)"
	End Sub
	''' <summary>
	''' Toggles hdurr, and rt1(0) to rt1(4) follow it in reverse: checked disables them. sys9 is
	''' copied only on the path that unchecks hdurr.
	''' </summary>
	Sub hdurr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hdurr.Click
        Dim i As Short
        If hdurr.Checked = True Then
			hdurr.Checked = False
			For i = 0 To 4
				sys9 = sys8
				rt1(i).Enabled = True
			Next i
			Exit Sub
		End If
		hdurr.Checked = True
		For i = 0 To 4
			rt1(i).Enabled = False
		Next i
	End Sub
	Sub hdurr1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hdurr1.Click
        If hdurr1.Checked = True Then
            hdurr1.Checked = False
        Else
            hdurr1.Checked = True
        End If
    End Sub
	''' <summary>
	''' hkdj and hkdjs are kept opposite. shp1, ksst, shp and krst end enabled on every path. sys9
	''' is copied only when unchecking hkdj while ktr = 1 or krs = 0.
	''' </summary>
	Sub hkdj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hkdj.Click
        shp1.Enabled = True
		ksst.Enabled = True
		shp.Enabled = True
		krst.Enabled = True
		If hkdj.Checked = True Then
			hkdj.Checked = False
			hkdjs.Checked = True
			If ktr = 1 Or krs = 0 Then sys9 = sys8
		Else
			hkdj.Checked = True
			hkdjs.Checked = False
			shp1.Enabled = True
			ksst.Enabled = True
			shp.Enabled = True
			krst.Enabled = True
		End If
		If (krs = 1 Or krs = 2) And ktr = 0 Then
			shp1.Enabled = True
			ksst.Enabled = True
			shp.Enabled = True
			krst.Enabled = True
		End If
	End Sub
	''' <summary>
	''' Command3_Click runs before shp1 and ksst are disabled, so they end disabled whatever that
	''' call set.
	''' </summary>
	Sub hkdjs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hkdjs.Click
		sys9 = sys8
		hkdjs.Checked = True
		hkdj.Checked = False
		Command5.Enabled = False
		Call Command3_Click(Command3, New System.EventArgs())
		shp1.Enabled = False
		ksst.Enabled = False
	End Sub
	Sub hrthdcd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hrthdcd.Click
		If hrthdcd.Checked = True Then
			hrthdcd.Checked = False
			_Text26_0.Visible = False
		Else
			hrthdcd.Checked = True
			_Text26_0.Visible = True
		End If
	End Sub
	''' <summary>
	''' Only hthy(0), hthy(2) and hthy(4) take input. Cancel keeps the caption. The "0.0#" pattern
	''' keeps one or two decimals and "0.0###" up to four, so "0,0035" becomes "0.0035", while
	''' non-numeric text becomes "0.0".
	''' </summary>
	Sub hthy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hthy.Click
        Dim kdyh As Short
        Dim krhu As Short
        Dim hues As String
        Dim index As Short = hthy.GetIndex(eventSender)
		If index = 0 Then
			hues = InputBox("Введите значение коэффициента ползучести бетона (используется при вычислении прогиба), табл.6.12 СП63.13330.21012", "Бетон")
			If hues = "" Then Exit Sub
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hues = VB6.Format(Val(hues), "0.0#")
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hthy(index).Text = hues & " - Коэффициент ползучести бетона (фb,cr - табл.6.12 СП63.13330.21012)"
		End If
		If index = 2 Then
			hues = InputBox("Введите значение относительной деформации сжатого бетона, п.6.1.20 СП63.13330.21012", "Бетон")
			If hues = "" Then Exit Sub
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hues = VB6.Format(Val(hues), "0.0###")
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hthy(index).Text = hues & " - Относительные деформации сжатого бетона (Eb2 - п.6.1.20 СП63.13330.2012)"
		End If
		If index = 4 Then
			hues = InputBox("Введите значение характеристики сжатой зоны бетона, п.8.1.6 СП63.13330.21012", "Бетон")
			If hues = "" Then Exit Sub
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hues = VB6.Format(Val(hues), "0.0#")
			kdyh = InStr(1, hues, ",", CompareMethod.Text)
			If kdyh > 0 Then hues = Strings.Left(hues, kdyh - 1) & "." & Strings.Right(hues, Len(hues) - kdyh)
			hthy(index).Text = hues & " - Характеристика сжатой зоны бетона (w - п.8.1.6 СП63.13330.2012)"
		End If
	End Sub
	''' <summary>
	''' Plain toggle, except that sys9 is copied only when jdhue is turned on.
	''' </summary>
	Sub jdhue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles jdhue.Click
        If jdhue.Checked = True Then
            jdhue.Checked = False
            Exit Sub
        End If
		jdhue.Checked = True
		sys9 = sys8
	End Sub
	Sub jhy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles jhy.Click
        Dim iuyh As String
        Dim kdyh As Short
        iuyh = InputBox("Введите значение минимально допустимого шага, мм", "Шаг хомутов")
		If iuyh = "" Then Exit Sub
		kdyh = InStr(1, iuyh, ",", CompareMethod.Text)
		sys9 = sys8
		If kdyh > 0 Then iuyh = Strings.Left(iuyh, kdyh - 1) & "." & Strings.Right(iuyh, Len(iuyh) - kdyh)
		' Rounds the absolute value down to whole tens: "157,5" becomes 157.5, then Int(15.75) *
		' 10 gives 150, and "-120" gives 120.
		jhy.Text = VB6.Format(Int(Math.Abs(Val(iuyh)) / 10) * 10, "0") & " - Минимально допустимый шаг Sw, мм (при подборе)"
	End Sub
	''' <summary>
	''' Plain toggle, except that sys9 is copied only when kdm is turned on.
	''' </summary>
	Sub kdm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kdm.Click
        If kdm.Checked = True Then
            kdm.Checked = False
        Else
            kdm.Checked = True
            sys9 = sys8
        End If
    End Sub
End Class
End Namespace
