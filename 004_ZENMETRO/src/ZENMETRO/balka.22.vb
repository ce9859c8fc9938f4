' Runs the beam form's start-up key check and handles its toolbar and menu clicks. A timer handler
' builds a number from processor, motherboard, operating-system and drive data and compares it
' with a stored key. Depending on the result, it either accepts a newly entered key and rewrites
' the key file or shows the `kl` control. The toolbar handlers change shared view and section
' settings (`ktip`, `ktid`, `kmas`, `Check2` states and section fields) and then redraw through
' `risq`, `rist` and `ch3jk`, plus `rism` when `ikons` is 0. The check and the other handlers
' exchange results only through shared variables that are not declared in these handlers, such as
' `sys9`, `dsys`, `dsys1` and `dsys2`.
Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

	Private Sub Timer8_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer8.Tick

		Dim ir As String
		ir = "HARDWARE\DESCRIPTION\System\CentralProcessor"
		Dim kproc As Integer
		Dim i, f As Short
		Dim bios, hhh As String
		Dim bb As Short
		Dim trt As Object
		Dim k1, cp1, qwe, trt1, hhh1, ge As String
		Dim rrr As Object
		Dim lsd As String

		' The registry keys and WMI read below exist only on Windows: a read that fails marks the
		' check as failed (errlab1), as every later step does.
		On Error GoTo errlab1
		kproc = My.Computer.Registry.LocalMachine.OpenSubKey(ir, False).SubKeyCount

		rrr = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\SYSTEM\\CentralProcessor\\0", False)

		' The timer is switched off before any other work, so the check runs once each time
		' `Timer8` is enabled; with `kcom` below 7 and a non-empty command line it stops right
		' here.
		Timer8.Enabled = False
		If kcom < 7 And Command() <> "" Then Exit Sub

		' `dsys1` is the failure flag: it is reset to 0 here, and later set to -1 either by the
		' `errlab1` handler or by a key mismatch.
		dsys1 = 0

		ge = ""
		' Each block below builds a text by adding a fixed amount (3, 1, 2, 4 or 5) to every
		' character code of a literal, then writes the result into a form control; `txtSubkey` is
		' overwritten several times, so only its last value survives.
		cboHKey.SelectedIndex = 0
		k1 = cboHKey.Text
		For f = 1 To Len(k1) 'закодированный текст
			ge = ge & Chr(Asc(Mid(k1, f, 1)) + 3)
		Next f
		cboHKey.Text = ge


		ge = ""
		qwe = "plcqt^obYjf`olplcqYtfkaltp" & Chr(&H1D) & "kqY`roobkqsbopflk"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 3)
		Next f

		txtKey.Text = ge


		ge = ""
		qwe = "rxrsdlqnns"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 1)
		Next f

		txtSubkey.Text = ge

		' `cp1` takes the label text at this point; it is later stored in `sys1`/`sys11` and used
		' as the folder of the file deleted when a new key is accepted.
		cp1 = lblValue.Text


		ge = ""
		qwe = "asppclrrwnc"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 2)
		Next f
		txtSubkey.Text = ge


		bios = GetMotherBoardID


		ge = ""
		qwe = "lnk`q_pj]ia"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 4)
		Next f
		txtSubkey.Text = ge


		lsd = My.Computer.Info.OSFullName
		s_os = lsd

		ge = ""
		qwe = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 5)
		Next f

		txtKey.Text = ge


		ge = ""
		qwe = "oqnbdrrnqm`ldrsqhmf"
		For f = 1 To Len(qwe)
			ge = ge & Chr(Asc(Mid(qwe, f, 1)) + 1)
		Next f

		txtSubkey.Text = ge

		' `rrr` holds the registry key for processor 0; `GetValue` is called late-bound through
		' the `Object` variable.
		trt = rrr
		hhh = trt.GetValue("ProcessorNameString")

		trt = Nothing


		If sys9 = "" Then
			Timer5.Enabled = True
		End If
		On Error GoTo errlab1
		dsys = 0
		' The fingerprint text is processor name, lower-cased home folder, board ID twice and
		' processor name again; one more part is appended below.
		sys = hhh & LCase(shomedir) & bios & bios & hhh
        trt1 = ""
        ' When the program folder starts with a drive letter, board ID plus processor ID is
        ' appended with only characters 33–126 kept (spaces and control characters dropped). If
        ' that leaves nothing, the drive serial number is appended instead. Without a drive
        ' letter, the total size of `fdrv` is appended.
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(My.Application.Info.DirectoryPath, 2)))
        End If
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            trt1 = GetMotherBoardID() & GetProcessorID()
        End If
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            If Len(trt1) > 0 Then
                hhh1 = trt1
                trt1 = ""
                For f = 1 To Len(hhh1)
                    If Asc(Mid(hhh1, f, 1)) >= 33 And Asc(Mid(hhh1, f, 1)) <= 126 Then
                        trt1 = trt1 & Mid(hhh1, f, 1)
                    End If
                Next f
                If trt1 = "" Then GoTo 234
                sys = sys & trt1
            Else
234:
                sys = sys & Str(fdrv.SerialNumber)
            End If
        Else
            sys = sys & Str(fdrv.TotalSize)
        End If
		sys1 = cp1
		sys2 = bios
		sys3 = lsd
		sys4 = hhh

		' `dsys` is the sum of all character codes times 573552; for example, "AB" gives (65 + 66)
		' × 573552 = 75135312.
		For i = 1 To Len(sys)
            qwe = Str(Asc(Mid(sys, i, 1)))
            dsys = dsys + Val(qwe) * 573552
		Next i

		sys11 = cp1
		sys22 = bios
		sys33 = lsd
		sys44 = hhh

		' `Str` puts a leading space on positive numbers. Cutting the last character and appending
		' "0" replaces the last digit with zero, so 75135312 becomes 75135310.
		qwe = Str(dsys)
		qwe = Strings.Left(qwe, Len(qwe) - 1)
		qwe = qwe & "0"
		dsys = Val(qwe)

		' The stored key comes from the first item of the file "pro" in the home folder unless
		' both `skey1` and `skey` are set. In that case each character code of `skey` is
		' subtracted from `skey1`; for example, 1000 with "AB" gives 1000 − 65 − 66 = 869.
		If skey1 = "" Or skey = "" Then
            FileOpen(1, shomedir & "pro", OpenMode.Input)
            Input(1, ss)
			syscheck = "ss"
			FileClose(1)
		Else
			ss = skey1
            For i = 1 To Len(skey)
                ss = Str(Val(ss) - Asc(Mid(skey, i, 1)))
            Next i
            syscheck = "ss"
        End If
5677:   If sys9 = "" Then
            sys9 = ss
            Exit Sub
        End If
        ' The stored key is accepted within ±1 of `dsys`; any other value sets the failure flag.
        If Val(sys9) <> dsys And Val(sys9) <> dsys - 1 And Val(sys9) <> dsys + 1 Then
            dsys1 = -1
        End If
578:    sys99 = sys9
		dsyss = dsys
        sys999 = sys9
        dsysss = dsys

        ' A non-zero `dsys2` is an entered key to check. `bb` is the character code of the OS name
        ' at position `dsys9` (0 when `dsys9` is 0). Rearranging the test gives that `dsys2` must
        ' equal 6 × `dsys` + 1039843 + `bb`.
        If dsys2 <> 0 Then
            If dsys9 = 0 Then
                bb = 0
            Else
                bb = Asc(Mid(sys3, dsys9, 1))
            End If
            If dsys2 <> 0 And (dsys2 + 2012 - bb - 4566) / 6 - 172881.5 = dsys Then
                dsys2 = 0
                On Error GoTo error_
                ' Errors while deleting the old key file are ignored through `error_`; an error
                ' while writing the new one goes to `err_1`, which reports it, shows `kl` and
                ' clears `dsys2`.
                Kill(shomedir & "pro")
                On Error GoTo 0

                On Error GoTo err_1
                FileOpen(1, shomedir & "pro", OpenMode.Output)
                ' The new value is `dsys` minus the length of `sys9` plus twice the code of the
                ' first of the last three characters of `sys9` (`Asc` reads only the first
                ' character).
                WriteLine(1, Str(dsys - Len(sys9) + Asc(Strings.Right(sys9, 3)) * 2))

                FileClose(1)
                On Error GoTo error_
                ' The file is deleted from the folder held in `cp1`; a missing file is ignored.
                Kill(cp1 & "\Dedgdll.dll")
                On Error GoTo 0


                On Error GoTo error_3

                'Регистрируем дллку
                Timer4.Enabled = True

                kl.Visible = False
                Exit Sub
            Else
                ' A rejected entered key is cleared and `kl` is shown.
                If dsys2 <> 0 Then
                    dsys2 = 0
                    kl.Visible = True
                End If
            End If
		End If
		dsys7 = 4
		dsys77 = 4

        ' On failure, `kl` is shown and `Timer3` started; otherwise the comparison of `Visible`
        ' with 0 is true only when `kl` is hidden, so this inverts its current visibility.
        If dsys1 = -1 Then
567:        kl.Visible = True
            Timer3.Enabled = True
            kl.Visible = True
            Exit Sub
        Else
            kl.Visible = kl.Visible = 0
        End If
        Exit Sub

' Every failure under this handler only sets the flag and continues at the next statement, so the
' routine always reaches its end.
errlab1:
1:      dsys1 = -1
        Resume Next

error_:
2:      Resume Next

' Reached only when the new key file cannot be opened or written.
err_1:
3:      bb = MsgBox("Не могу зарегистрировать ключ !", MsgBoxStyle.Critical, "Ключ")
        kl.Visible = True
        dsys2 = 0
        Exit Sub

error_3:
5:      bb = MsgBox("Ошибка при регистрации DLL !", MsgBoxStyle.Critical, "Ключ")
        kl.Visible = True
        dsys2 = 0
	End Sub

	Private Sub Timer9_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer9.Tick
		' Copies `sys8` into `sys9` on each tick while `sys9` is empty and stops the timer once it
		' has a value; an empty `sys8` keeps the timer running.
		If sys9 = "" Then
			sys9 = sys8
		ElseIf sys9 <> "" Then
			Timer9.Enabled = False
		End If

	End Sub

	Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.Click, _Toolbar1_Button2.Click, _Toolbar1_Button3.Click
		Dim a As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
		' In mode `ktip` 2, buttons 1 and 2 only switch back to mode 1. In mode 1, button 1 raises
		' `ktid` and button 2 lowers it, within 1 to 9 (at 9, 9 + 1 < 10 fails, so it stays 9).
		' Button 3 selects mode 2.
		If (a.Owner.Items.IndexOf(a) = 1 Or a.Owner.Items.IndexOf(a) = 2) And ktip = 2 Then
			ktip = 1
		Else
			If a.Owner.Items.IndexOf(a) = 1 And ktip = 1 And ktid + 1 < 10 Then
                ktid = ktid + 1
            End If
            If a.Owner.Items.IndexOf(a) = 2 And ktip = 1 And ktid - 1 > 0 Then
                ktid = ktid - 1
            End If
            If a.Owner.Items.IndexOf(a) = 3 Then ktip = 2
        End If
        risq()
        rist()
        ch3jk()
        If ikons = 0 Then rism()

    End Sub

    Private Sub Toolbar2_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar2_Button1.Click, _Toolbar2_Button2.Click, _Toolbar2_Button3.Click, _Toolbar2_Button4.Click
        Dim a As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
        ' Button 1 moves 100 twips of height from Frame11 to Frame12, button 2 the reverse; the
        ' frame that shrinks must be at least 1000 twips high.
        If a.Owner.Items.IndexOf(a) = 1 Then
            ' The height is checked before shrinking, so a frame at 1000 twips can still shrink to
            ' 900 but no further.
            If Frame11.Height < VB6.TwipsToPixelsY(1000) Then GoTo provv
            Frame11.Height = Frame11.Height - VB6.TwipsToPixelsY(100)
            p3.Height = p3.Height - VB6.TwipsToPixelsY(100)
            Frame12.Top = Frame12.Top - VB6.TwipsToPixelsY(100)
            Frame12.Height = Frame12.Height + VB6.TwipsToPixelsY(100)
            p4.Height = p4.Height + VB6.TwipsToPixelsY(100)
            p5.Height = p5.Height + VB6.TwipsToPixelsY(100)
        ElseIf a.Owner.Items.IndexOf(a) = 2 Then
            If Frame12.Height < VB6.TwipsToPixelsY(1000) Then GoTo provv
            Frame11.Height = Frame11.Height + VB6.TwipsToPixelsY(100)
            p3.Height = p3.Height + VB6.TwipsToPixelsY(100)
            Frame12.Top = Frame12.Top + VB6.TwipsToPixelsY(100)
            Frame12.Height = Frame12.Height - VB6.TwipsToPixelsY(100)
            p4.Height = p4.Height - VB6.TwipsToPixelsY(100)
            p5.Height = p5.Height - VB6.TwipsToPixelsY(100)
        End If

        ' Buttons 3 and 4 change the diagram scale, which is refused with a message when `ch3jk`
        ' leaves `ikons` at 1; buttons 1 and 2 skip this test and go straight to the redraw.
        If a.Owner.Items.IndexOf(a) >= 3 Then
			ch3jk()
			If ikons = 1 Then
                MsgBox("Недоступно для многопролетной балки.", MsgBoxStyle.Exclamation, "Внешний вид эпюр")
                GoTo provv
            End If
        End If

        ' `kmas` never drops below 1 and has no upper bound.
        If a.Owner.Items.IndexOf(a) = 3 And kmas - 1 > 0 Then
            kmas = kmas - 1
        End If
        If a.Owner.Items.IndexOf(a) = 4 Then kmas = kmas + 1
        risq()
        rist()
        ch3jk()
        If ikons = 0 Then rism()
provv:
    End Sub

    Private Sub Toolbar3_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar3_Button1.Click, _Toolbar3_Button2.Click, _Toolbar3_Button3.Click, _Toolbar3_Button4.Click, _Toolbar3_Button5.Click, _Toolbar3_Button6.Click
        Dim a As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
        ' Clicking an already checked button 1, 2, 4, 5 or 6 does nothing; button 3 has no such
        ' test.
        If a.Owner.Items.IndexOf(a) = 1 And _Toolbar3_Button1.Checked Then GoTo provv
        If a.Owner.Items.IndexOf(a) = 2 And _Toolbar3_Button2.Checked Then GoTo provv
        If a.Owner.Items.IndexOf(a) = 4 And _Toolbar3_Button4.Checked Then GoTo provv
        If a.Owner.Items.IndexOf(a) = 5 And _Toolbar3_Button5.Checked Then GoTo provv
        If a.Owner.Items.IndexOf(a) = 6 And _Toolbar3_Button6.Checked Then GoTo provv

        If ijjdd = 1 Then GoTo provv

        ' Button 1 forces button 4 on and buttons 5 and 6 off, and disables items 5 and 6; any
        ' other button enables them again.
        If a.Owner.Items.IndexOf(a) = 1 Then
            _Toolbar3_Button1.Checked = True
            _Toolbar3_Button2.Checked = False
            _Toolbar3_Button4.Checked = True
            _Toolbar3_Button5.Checked = False
            _Toolbar3_Button6.Checked = False
            Toolbar3.Items.Item(6).Enabled = False
            CType(Toolbar3.Items.Item(4), System.Windows.Forms.ToolStripButton).Checked = True
            Toolbar3.Items.Item(5).Enabled = False
        Else
            Toolbar3.Items.Item(6).Enabled = True
            Toolbar3.Items.Item(5).Enabled = True
        End If

        If a.Owner.Items.IndexOf(a) = 2 Then
            _Toolbar3_Button2.Checked = True
            _Toolbar3_Button1.Checked = False
        End If
        ' Buttons 4, 5 and 6 act as a group: selecting one clears the other two.
        If a.Owner.Items.IndexOf(a) = 4 Then
            _Toolbar3_Button4.Checked = True

            _Toolbar3_Button5.Checked = False
            _Toolbar3_Button6.Checked = False
        End If
        If a.Owner.Items.IndexOf(a) = 5 Then
            _Toolbar3_Button4.Checked = False
            _Toolbar3_Button5.Checked = True
            _Toolbar3_Button6.Checked = False
        End If
        If a.Owner.Items.IndexOf(a) = 6 Then
            _Toolbar3_Button4.Checked = False
            _Toolbar3_Button5.Checked = False
            _Toolbar3_Button6.Checked = True
        End If
        If a.Owner.Items.IndexOf(a) = 6 Then Command4.Text = "Балка"
        ' `kkvv1` is 1 only while the `Check2` boxes are set to match the toolbar, and back to 0
        ' before recalculation.
        kkvv1 = 1
        ' `Check2(2)` follows button 2 and `Check2(3)` follows button 5; button 6 checks both.
        If _Toolbar3_Button2.Checked Then
            Check2(2).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Check2(2).CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If _Toolbar3_Button5.Checked Then
            Check2(3).CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Check2(3).CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If _Toolbar3_Button6.Checked Then
            Check2(2).CheckState = System.Windows.Forms.CheckState.Checked
            Check2(3).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        kkvv1 = 0
        pro()
        ris1()
        risq()
        rist()
        ch3jk()
        If ikons = 0 Then rism()
provv:
    End Sub

	Private Sub Toolbar4_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar4_Button1.Click, _Toolbar4_Button2.Click, _Toolbar4_Button3.Click, _Toolbar4_Button4.Click
		Dim a As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)
		' Clicking an unchecked section button only checks it; the layout below runs only when the
		' clicked button was already checked.
		If a.Owner.Items.IndexOf(a) = 1 And Not _Toolbar4_Button1.Checked Then
			_Toolbar4_Button1.Checked = True
		ElseIf a.Owner.Items.IndexOf(a) = 2 And Not _Toolbar4_Button2.Checked Then
			_Toolbar4_Button2.Checked = True
		ElseIf a.Owner.Items.IndexOf(a) = 3 And Not _Toolbar4_Button3.Checked Then
			_Toolbar4_Button3.Checked = True
		ElseIf a.Owner.Items.IndexOf(a) = 4 And Not _Toolbar4_Button4.Checked Then
			_Toolbar4_Button4.Checked = True
		Else
			Dim c1, d As Single
			Label1.Item(1).Text = "b(м) :"
			' The rectangular section (button 1) shows its picture and hides the flange fields,
			' and skips the checks for other section shapes.
			If a.Owner.Items.IndexOf(a) = 1 Then
				Image6.Image = System.Drawing.Image.FromFile(shomedir & "s1-1.gif")
				_Toolbar4_Button2.Checked = False
				_Toolbar4_Button3.Checked = False
				_Toolbar4_Button4.Checked = False
				Label1.Item(1).Visible = False
				Label1.Item(2).Visible = False
				Text1.Item(22).Visible = False
				Label1.Item(3).Visible = False
				Text1.Item(15).Visible = False
				Text1.Item(23).Visible = False
				GoTo eee
            End If
            If Check2(1).CheckState = System.Windows.Forms.CheckState.Checked Then
                Check2(1).CheckState = System.Windows.Forms.CheckState.Unchecked
                MsgBox("Для неквадратных сечений отключен параметр 'Размер сечения в пролетах различный'.", MsgBoxStyle.Information, "Параметры расчета")
            End If

            ' For a non-rectangular section with a non-zero value in `Text1(8)` and `kfw` equal to
            ' 9960, the change is refused: item 1 is re-checked and the handler exits before any
            ' layout is recalculated.
            If Val(Text1(8).Text) <> 0 And kfw = 9960 Then
                MsgBox("В программе реализован расчет методом предельных усилий внецентренно сжатых и внецентренно растянутых элементов только с прямоугольной формой сечения. Для проверки непрямоугольных сечений воспользуйтесь расчетом по НДМ.", MsgBoxStyle.Exclamation, "Исходные данные")
                CType(Toolbar4.Items.Item(1), System.Windows.Forms.ToolStripButton).Checked = True
                Exit Sub
            End If

            If a.Owner.Items.IndexOf(a) = 2 Then
				Image6.Image = System.Drawing.Image.FromFile(shomedir & "s3-1_1.gif")
				_Toolbar4_Button1.Checked = False
				_Toolbar4_Button3.Checked = False
				_Toolbar4_Button4.Checked = False
				Label1.Item(1).Visible = True
				Label1.Item(2).Visible = True
				Label1.Item(3).Visible = True
				Text1.Item(15).Visible = True
				Text1.Item(22).Visible = True
				Text1.Item(23).Visible = True
				Label1.Item(1).Text = "b'/b1(м) :"
			End If

			If a.Owner.Items.IndexOf(a) = 3 Then
				Label1.Item(1).Text = "b'(м) :"
				Image6.Image = System.Drawing.Image.FromFile(shomedir & "s4-1-1.gif")
				_Toolbar4_Button2.Checked = False
				_Toolbar4_Button1.Checked = False
				_Toolbar4_Button4.Checked = False
				Label1.Item(1).Visible = True
				Label1.Item(3).Visible = True
				Text1.Item(15).Visible = True
				Text1.Item(23).Visible = True

				Label1.Item(2).Visible = False
				Text1.Item(22).Visible = False
			End If

			If a.Owner.Items.IndexOf(a) = 4 Then
				Image6.Image = System.Drawing.Image.FromFile(shomedir & "s5-1_1.gif")
				_Toolbar4_Button2.Checked = False
				_Toolbar4_Button3.Checked = False
				_Toolbar4_Button1.Checked = False
				Label1.Item(1).Text = "b1(м) :"
				Label1.Item(1).Visible = True
				Label1.Item(3).Visible = True
				Text1.Item(15).Visible = True
				Text1.Item(23).Visible = True

				Label1.Item(2).Visible = False
				Text1.Item(22).Visible = False
			End If
eee:
			' `dvut` supplies `jb` and `jb_` for non-rectangular sections; a rectangular section
			' uses `Text1(1)` times 100 for both.
			If Not _Toolbar4_Button1.Checked Then
				dvut()
				c1 = jb
				d = jb_
			Else
				c1 = Val(Text1.Item(1).Text) * 100
				d = Val(Text1.Item(1).Text) * 100
			End If
			' The reinforcement clicks are replayed so they pick up the new section. `iredd` tells
			' them which input is replayed and `siredd` carries its text. A replay with a value of
			' zero is skipped, and `iredd` is reset to 0 after each call.
			If qqq.Checked Then
				iredd = 2
				siredd = shp.Text
				If Val(krst.Text) <> 0 Then Call shp_Click(shp, New System.EventArgs())
				siredd = shp1.Text
				If Val(ksst.Text) <> 0 Then Call shp1_Click(shp1, New System.EventArgs())
				iredd = 0
			Else
				If Val(krst.Text) = 0 Then GoTo inface
				iredd = 1
				siredd = krst.Text
				Call krst_Click(krst, New System.EventArgs())
				iredd = 0
inface:
				If Val(ksst.Text) = 0 Then GoTo far
				iredd = 2
				siredd = ksst.Text
				Call ksst_Click(ksst, New System.EventArgs())
				iredd = 0
far:
			End If

			' `stat` runs after the replays, so it works with the updated section fields.
			stat()
		End If
	End Sub

	Public Sub usv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles usv.Click
		' `usv` and `Check2(0)` are kept in the same state.
		If Not usv.Checked Then
			usv.Checked = True
			If Check2(0).CheckState = System.Windows.Forms.CheckState.Unchecked Then Check2(0).CheckState = System.Windows.Forms.CheckState.Checked
		Else
			usv.Checked = False
			If Check2(0).CheckState = System.Windows.Forms.CheckState.Checked Then Check2(0).CheckState = System.Windows.Forms.CheckState.Unchecked
		End If

		' Redrawing happens only when `Combo1(1)` is hidden and the command line is empty.
		If Not Combo1.Item(1).Visible And Command() = "" Then
			ris1()
			risq()
			ch3jk()
			If ikons = 0 Then rism()
		End If
	End Sub

	Public Sub vnecent_sluch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vnecent_sluch.Click
		If vnecent_sluch.Checked Then
			vnecent_sluch.Checked = False
		Else
			vnecent_sluch.Checked = True
		End If
	End Sub

	''' <summary>
	''' `www` and `qqq` form a pair: choosing `www` turns `qqq` off, which changes how the section
	''' handler replays reinforcement.
	''' </summary>
	Public Sub www_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles www.Click
		www.Checked = True
		qqq.Checked = False
	End Sub

	Public Sub xxx0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xxx0.Click
		If xxx0.Checked Then
			xxx0.Checked = False
		Else
			xxx0.Checked = True
		End If
	End Sub

	Public Sub xxx1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xxx1.Click
		If xxx1.Checked Then
			xxx1.Checked = False
		Else
			xxx1.Checked = True
		End If
	End Sub

	Public Sub xxx2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xxx2.Click
		If xxx2.Checked Then
			xxx2.Checked = False
		Else
			xxx2.Checked = True
		End If
	End Sub

	Public Sub yth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles yth.Click
		If yth.Checked Then
			yth.Checked = False
		Else
			yth.Checked = True
		End If
	End Sub
End Class
End Namespace
