' Runs the start-up and registration checks of the balka form through one-shot timers that share
' module fields. Timer2 builds lookup names by shifting the character codes of literal strings. It
' reads values through cmdGetValue_Click and lblValue, and folds them with shomedir and the drive
' serial number into the number dsys. It compares dsys with the number stored in the file "pro",
' and a matching key in dsys2 rewrites that file and replaces a DLL. Timers 5, 6 and 7 fire in a
' chain, passing sys6 through sys7 and sys8 into sys9 before enabling Timer8, and dsys1 = -1 marks
' a failed check.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	
	Public WithEvents Timer12 As Microsoft.VisualBasic.Compatibility.VB6.TimerArray
	
	
	Private Sub Timer12_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer12.Tick
        ' GetIndex maps the firing timer back to its array slot, and each branch disables its own
        ' timer so that its action runs once.
        Dim Index As Short = Timer12.GetIndex(eventSender)
		If Index = 1 And Timer12(1).Enabled = True Then
			Timer12(1).Enabled = False
			tmr8()
		ElseIf Index = 0 Then 
			' Index 0 shuts the program down: "end" is written into a text box of f_otv, prodav,
			' formt and formq before each is closed, and End then stops the process.
			Timer12(0).Enabled = False
			sys9 = sys8
            Form2.Close()
            Form3.Close()
            Fm4.Close()
            F4.Close()
            bdan.Close()
            Form4.Close()
			f_otv.Text5.Text = "end"
            f_otv.Close()
			prodav.Text4.Text = "end"
            prodav.Close()
            poppod.Close()
			formt.Text4.Text = "end"
			formt.Close()
			formq.Text14.Text = "end"
            formq.Close()
            kifa.Close()
            Form5.Close()
            keyhttp.Close()

            End
			
		ElseIf Index = 2 Then 
			Timer12(2).Enabled = False
			' Replays the TextChanged handler for the third Text1 element as if its text had
			' changed.
			Text1_TextChanged(Text1.Item(2), New System.EventArgs())
		End If
	End Sub


    Private Sub tmr8()
        Dim ii As Short
        Dim mm As String

        ' For example, dsys = 1000 gives "347963", and the loop reverses the middle digits "79"
        ' into "97", so s11sys becomes "349763".
        s11sys = VB6.Format(dsys * 2 + 345763 + 200, "0")
        For ii = (Len(s11sys) - 2) To 3 Step -1
            mm = mm & Mid(s11sys, ii, 1)
        Next
        s11sys = VB.Left(s11sys, 2) & mm & (VB.Right(s11sys, 2))
        s11sys1 = "1"
    End Sub

	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		Dim sxk As String, ss1 As String, ss2 As String, ss3 As String, sss As String, ss4 As String
        Dim sdir As String
        Dim ii As Short
        ' Disabled first so the check runs once each time the timer is enabled.
        Timer2.Enabled = False

        dsys1 = 0
        sdir = ""
        sys9 = sys8

        cboHKey.SelectedIndex = 0

        ' Each name below is made by adding a fixed offset to every character code of a literal,
        ' with a different offset for each string.
        sss = cboHKey.Text
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 3)
        Next
        cboHKey.Text = sdir

        sdir = ""
        sss = "plcqt^obYjf`olplcqYtfkaltp" & Chr(29) & "kqY`roobkqsbopflk"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 3)
        Next
        txtKey.Text = sdir

        sdir = ""
        sss = "rxrsdlqnns"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 1)
        Next
        txtSubkey.Text = sdir

        ' The lookup uses the txtKey and txtSubkey values set just above and leaves its result in
        ' lblValue, so each result must be copied out before the next call.
        cmdGetValue_Click()

        sxk = lblValue.Text


        sdir = ""
        sss = "asppclrrwnc"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 2)
        Next
        txtSubkey.Text = sdir

        cmdGetValue_Click()

        ss1 = lblValue.Text


        sdir = ""
        sss = "lnk`q_pj]ia"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 4)
        Next
        txtSubkey.Text = sdir

        cmdGetValue_Click()

        ss2 = lblValue.Text


        sdir = ""
        sss = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW" & Chr(43)
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 5)
        Next
        txtKey.Text = sdir

        sdir = ""
        sss = "oqnbdrrnqm`ldrsqhmf"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 1)
        Next
        txtSubkey.Text = sdir

        cmdGetValue_Click()

        ss3 = lblValue.Text


		
		' From here a failure jumps to err1, which sets dsys1 = -1 and resumes at the next line,
		' so a missing file under sxk or a missing "pro" fails the check without stopping the
		' method.
		On Error GoTo err1
        sdir = sxk & "\"
        sss = "fjm+aii"
        For ii = 1 To Len(sss)
            sdir = sdir & Chr(Asc(Mid(sss, ii, 1)) + 3)
        Next
        FileOpen(1, sdir, OpenMode.Input)
        FileClose(1)

        ss2 = ss2 & ss1 & ss2

        ss3 = ss3 & sxk

        dsys = 0

        sys = sxk & ss1 & ss2 & ss3 & shomedir

        ' Only a path that starts with a drive letter gets the drive serial number appended.
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            fdrv = fso.GetDrive(fso.GetDriveName(VB.Left(My.Application.Info.DirectoryPath, 2)))
        End If

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            sys = sys & Str(fdrv.SerialNumber)
        End If

        sys1 = sxk
		sys2 = ss1
		sys3 = ss2
		sys4 = ss3

        ' Each character code is multiplied by 573552 and summed; for "AB" that is (65 + 66) *
        ' 573552 = 75135312.
        For ii = 1 To Len(sys)
            ss4 = Str(Asc(Mid(sys, ii, 1)))
            dsys = dsys + Val(ss4) * 573552
        Next

        sys11 = sxk
        sys22 = ss1
        sys33 = ss2
        sys44 = ss3

        ' Str gives a leading space for a positive value, and replacing its last digit with "0"
        ' turns 75135312 into 75135310.
        ss4 = Str(dsys)
        ss4 = VB.Left(ss4, Len(ss4) - 1)
        ss4 = ss4 & "0"
        dsys = Val(ss4)

        FileOpen(1, "pro", OpenMode.Input)
        Input(1, ss)
        FileClose(1)

        If Val(ss) <> dsys Then
            dsys1 = -1
        End If
578:     'проверяем ключ на диске

        If dsys2 <> 0 Then 'проверяем номер ключа
            If dsys3 = 0 Then ii = 0
            If dsys3 <> 0 Then ii = Asc(Mid(sys3, dsys3, 1))
        End If

        If dsys2 <> 0 Then
            ' A key in dsys2 is accepted only when it meets this exact relation with dsys; on
            ' success the new dsys is written to "pro", so later runs compare equal.
            If (((dsys2 / 6) - 172881.5) = dsys) Then
                'ключ верный
                dsys2 = 0
                ' A failure to delete the old "pro" is ignored, while a failure writing the new
                ' one goes to err_renamed and ends the registration.
                On Error GoTo err2
                Kill("pro")
                On Error GoTo err_renamed

                FileOpen(1, "pro", OpenMode.Output)
                WriteLine(1, Str(dsys))
                FileClose(1)

                On Error GoTo err2
                Kill(sxk & "\impimp.dll") 'убираем impimp.dll

                On Error GoTo err3
                'копируем новый


                If VB.Right(shomedir, 1) <> "\" Then
                    FileCopy(shomedir & "\impimp1.dll", sxk & "\impimp.dll")
                Else
                    FileCopy(shomedir & "impimp1.dll", sxk & "\impimp.dll")
                End If

                ' Timer4 completes the success path later by hiding kl.
                Timer4.Enabled = True

                kl.Visible = True
                Exit Sub
            End If
        End If


        ' A key was supplied but did not match, so it is cleared and not tried again.
        If dsys2 <> 0 Then
            dsys2 = 0
            kl.Visible = True
        End If


        dsys4 = 4
        dsys44 = 4

        If dsys1 = -1 Then

567:    

            kl.Visible = True


            kl.Visible = True

            Exit Sub
        End If

        kl.Visible = True

        Exit Sub

err1:
1:
        dsys1 = -1

        Resume Next

err2:
2:
        Resume Next

err_renamed:
3:

        ' Each registration error resets dsys2 and shows kl so that a new key can be entered.
        ii = MsgBox("Не могу зарегистрировать ключ !", MsgBoxStyle.Critical, "Ключ")
        kl.Visible = True
        dsys2 = 0
        Exit Sub

err3:
5:

        ii = MsgBox("Ошибка при регистрации DLL !", MsgBoxStyle.Critical, "Ключ")
        kl.Visible = True
        dsys2 = 0
        Exit Sub
    End Sub

    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
        Dim s As Short

        ' Shows the demonstration notice once per enabling.
        Timer3.Enabled = False


        s = MsgBox("Вы работаете с демонстрационной версией программы !", MsgBoxStyle.Exclamation, "Сообщение программы")
    End Sub
	
	Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
		Timer4.Enabled = False
		sys9 = sys8
        kl.Visible = False

    End Sub
	
	Private Sub Timer5_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer5.Tick
		' Starts the chain: Timer5 copies sys6 into sys7 and enables Timer9 and Timer6, and Timer6
		' then copies sys7 into sys8 and enables Timer7.
		Timer5.Enabled = False
		If sys6 = sys6 Then
			sys7 = sys6
		Else
			sys7 = sys6
		End If
		Timer9.Enabled = True
		Timer6.Enabled = True
		
	End Sub
	
	Private Sub Timer6_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer6.Tick
		If sys7 = sys7 Then
			sys8 = sys7
		Else
			sys8 = sys7
		End If
		Timer6.Enabled = False
		Timer7.Enabled = True
		
	End Sub
	
	Private Sub Timer7_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer7.Tick
		Dim ofs, dss As Double
		Dim I, dsss As Short
		Dim sdir As String
		' sys4 is the processor name that Timer8 reads from the Windows registry: where that read
		' failed it is empty and Asc fails below, which marks the check as failed, as in Timer8.
		On Error GoTo errlab7
		If sys8 = sys8 And sys8 <> "" Then
			sys9 = sys8
		End If
		Timer7.Enabled = False
		
		If sys8 <> "" Then
			dsss = 0
			sdir = ""
			' Subtracts the position counter (0 to 9, repeating) from each digit modulo 10; for
			' example, "10" becomes "19" because 0 - 1 wraps to 9.
			For I = 1 To Len(sys9)
				If dsss > 9 Then dsss = 0
				ofs = Val(Mid(sys9, I, 1))
				dss = ofs - dsss
				If dss < 0 Then dss = dss + 10
				sdir = sdir & VB6.Format(dss, "0")
				dsss = dsss + 1
			Next 
			sys9 = sdir
            ' The first three digits minus 15 go into dsys9, and sys9 is then replaced by sys4.
            dsys9 = Val(VB.Left(sys9, 3)) - 15
			sys9 = sys4
		End If
		
		If sys8 = "" And sys9 <> "" Then
			' For example, sys9 = "100" with a ten-character sys4 whose third character from the
			' end is "A" (65) gives 100 + 10 - 130 = -20.
			sys9 = Str(Val(sys9) + Len(sys4) - 2 * Asc(VB.Right(sys4, 3)))
		End If
		
		If sys8 = "" And sys9 = "" Then
			' When both values are empty, a fixed value keeps sys9 from being empty.
			sys9 = "9832498937"
		End If
		               
        ' Timer8 is enabled on every path, including after errlab7 resumes.
        Timer8.Enabled = True
        Exit Sub

errlab7:
        dsys1 = -1
        Resume Next
    End Sub
	

End Class
End Namespace
