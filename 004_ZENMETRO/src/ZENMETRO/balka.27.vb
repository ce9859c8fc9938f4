' Computes a numeric machine fingerprint, checks it against a stored or entered key, and keeps
' this form's status bar in step with its settings. xxx and yyy each gather a processor name,
' other hardware or registry values, the home directory and drive data into the string sys. They
' then reduce sys to the number dsys, left in shared fields (sys*, dsys*, ss, fdrv) for other
' code. yyy also compares dsys with a number read from the file pro and shows the kl button when
' they differ. kl_Click, Command29 and the Text15 handlers run key entry, and stat and
' SB1_PanelClick show and toggle the form's settings through the status bar panels.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports System.Management
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

    Public WithEvents Text15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Builds the fingerprint directly: the key names it writes into txtKey and txtSubkey are never
    ''' read back here. Its values come from the CentralProcessor registry key, GetMotherBoardID,
    ''' GetProcessorID, the OS name, lblValue and the drive.
    ''' </summary>
    Private Sub xxx()
        Dim zz1, zz2, zz, zz3, zz4 As String
        Dim dd As String
        Dim keyPath As String = "HARDWARE\DESCRIPTION\System\CentralProcessor"

        Dim i As Integer

        ' A registry key missing on this system marks the check as failed (Met), as later steps do.
        On Error GoTo Met
        i = My.Computer.Registry.LocalMachine.OpenSubKey(keyPath, False).SubKeyCount
        Dim regIDs As Object = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\SYSTEM\\CentralProcessor\\0", False)

        dsys1 = 0
        Dim strg As String
        strg = ""
        Dim lk As Short
        cboHKey.SelectedIndex = 0
        zz1 = cboHKey.Text
        ' With command-line arguments and kcom below 7 the routine stops here, so every sys and
        ' dsys field keeps whatever it held before.
        If (kcom < 7) And Command() <> "" Then
            Exit Sub
        End If
        ' Shifts each character code of the combo text up by 3, so for example "A" (65) becomes
        ' "D" (68).
        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 3)

        Next lk
        cboHKey.Text = strg
        sys9 = sys8
        strg = ""
        ' Each literal in this routine becomes text by adding a fixed offset (3, 1, 2, 4 or 5) to
        ' every character code before it goes into txtKey or txtSubkey.
        zz1 = "plcqt^obYjf`olplcqYtfkaltp" & ChrW(29) & "kqY`roobkqsbopflk"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 3)

        Next lk

        txtKey.Text = strg

        strg = ""
        zz1 = "rxrsdlqnns"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 1)

        Next lk

        txtSubkey.Text = strg

        zz3 = lblValue.Text

        strg = ""
        zz1 = "asppclrrwnc"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 2)

        Next lk

        txtSubkey.Text = strg



        ' The motherboard ID goes into sys twice and is also kept in sys2 and sys22.
        zz2 = GetMotherBoardID()

        strg = ""
        zz1 = "lnk`q_pj]ia"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 4)

        Next lk

        txtSubkey.Text = strg

        zz4 = My.Computer.Info.OSFullName


        strg = ""
        zz1 = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 5)

        Next lk

        txtKey.Text = strg

        strg = ""
        zz1 = "oqnbdrrnqm`ldrsqhmf"

        For lk = 1 To Len(zz1)
            strg = strg & Chr(Asc(Mid(zz1, lk, 1)) + 1)

        Next lk

        txtSubkey.Text = strg
        ' regIDs is late bound; if the CentralProcessor\0 key could not be opened, this call
        ' raises and control passes to Met.
        zz = regIDs.GetValue("ProcessorNameString")

        On Error GoTo Met
        dsys = 0
        ' The final sum adds character codes without regard to position, so the order of these
        ' parts does not change dsys, but every character does.
        sys = zz & LCase(shomedir) & zz2 & zz2 & zz

        Dim zzz As String
        zzz = ""
        ' Only a start folder with a drive letter, such as C:\..., has its drive looked up through
        ' fso. The same test decides whether hardware IDs are appended or fdrv.TotalSize.
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then

            fdrv = fso.GetDrive(fso.GetDriveName(VB.Left(My.Application.Info.DirectoryPath, 2)))
        End If


        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then

            zzz = GetMotherBoardID() & GetProcessorID()
        End If


        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then


            If Len(zzz) > 0 Then


                Dim sig As String

                sig = zzz
                zzz = ""
                ' Keeps only printable ASCII from 33 to 126, dropping spaces and control
                ' characters, so "AB 12" becomes "AB12".
                For lk = 1 To Len(sig)
                    If (Asc(Mid(sig, lk, 1)) >= 33) And (Asc(Mid(sig, lk, 1)) <= 126) Then
                        zzz = zzz & Mid(sig, lk, 1)
                    End If
                Next lk

                ' If the filter leaves nothing, the drive serial number is appended in place of
                ' the IDs.
                If zzz = "" Then GoTo 234
                sys = sys & zzz
            Else


234:            sys = sys & Str(fdrv.SerialNumber)


            End If

        Else

            sys = sys & Str(fdrv.TotalSize)

        End If

        sys1 = zz3
        sys2 = zz2
        sys3 = zz4
        sys4 = zz

        ' Each character code is multiplied by 573552 and summed, for example "AB" gives (65 + 66)
        ' * 573552 = 75135312.
        For lk = 1 To Len(sys)
            dd = Str(Asc(Mid(sys, lk, 1)))
            dsys = dsys + Val(dd) * (573552)

        Next lk
        sys11 = zz3
        sys22 = zz2
        sys33 = zz4
        sys44 = zz
        ' Str puts a leading space before a positive number; the last digit is replaced by 0, so
        ' 75135312 becomes " 7513531" then " 75135310", and Val gives 75135310.
        dd = Str(dsys)
        dd = VB.Left(dd, Len(dd) - 1)
        dd = dd & "0"

        dsys = Val(dd)

        ' The stored values dsyss and dsysss change only when the new value differs from dsyss by
        ' more than 1.
        If dsys <> dsyss And dsys - 1 <> dsyss And dsys + 1 <> dsyss Then
            dsyss = dsys
            dsysss = dsys
        End If

        ' With both key parts set, ss is skey1 minus each character code of skey in turn, so
        ' "1000" and "AB" give 1000 - 65 - 66 = 869. Otherwise the first field of the file pro in
        ' shomedir is read, and a missing file goes to Met.
        If skey1 <> "" And skey <> "" Then
            ss = skey1

            For lk = 1 To Len(skey)
                ss = Str(Val(ss) - Asc(Mid(skey, lk, 1)))

            Next lk
            syscheck = "ss"
        Else
            FileOpen(1, shomedir & "pro", OpenMode.Input)
            syscheck = "ss"
            Input(1, ss)
            FileClose(1)


        End If

5677:   dsys6 = 1
        ' Normal flow ends here after setting dsys6 and dsys66.
        dsys66 = 1

        Exit Sub
578:    dsys5 = 5
        dsys55 = 5

        If dsys1 = -1 Then
567:

        End If
        Exit Sub

' Any runtime error sets dsys1 to -1, and Resume Next continues with the statement after the one
' that failed.
Met:
1:

        dsys1 = -1
        Resume Next
2:
        Resume Next
3:
        lk = MsgBox("Не могу зарегистрировать ключ !", 0 + 0 + 16 + 0 + 0, "Ключ")
    End Sub
    ''' <summary>
    ''' Builds the fingerprint through the registry form itself. After each key name is written,
    ''' cmdGetValue_Click runs and the value it leaves in lblValue becomes the next part, zz1 to
    ''' zz4.
    ''' </summary>
    Private Sub yyy()
        dsys1 = 0
        Dim zz, zz1, zz2 As String
        Dim dd As String
        Dim strg As String
        Dim lk As Short
        strg = ""
        cboHKey.SelectedIndex = 0
        zz = cboHKey.Text
        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 3)

        Next lk
        cboHKey.Text = strg
        sys9 = sys8
        strg = ""
        zz = "plcqt^obYjf`olplcqYtfkaltp" & ChrW(29) & "kqY`roobkqsbopflk"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 3)

        Next lk

        txtKey.Text = strg

        strg = ""
        zz = "rxrsdlqnns"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 1)

        Next lk

        txtSubkey.Text = strg

        cmdGetValue_Click()

        zz1 = lblValue.Text

        strg = ""
        zz = "asppclrrwnc"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 2)

        Next lk

        txtSubkey.Text = strg

        cmdGetValue_Click()

        zz2 = lblValue.Text

        strg = ""
        zz = "lnk`q_pj]ia"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 4)

        Next lk

        txtSubkey.Text = strg

        cmdGetValue_Click()
        Dim zz3 As String
        Dim zz4 As String

        zz3 = lblValue.Text

        strg = ""
        zz = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 5)

        Next lk

        txtKey.Text = strg

        strg = ""
        zz = "oqnbdrrnqm`ldrsqhmf"

        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 1)

        Next lk

        txtSubkey.Text = strg
        cmdGetValue_Click()

        zz4 = lblValue.Text

        ' From here on, a missing file or any other error goes to dfhgfd, which sets dsys1 to -1
        ' and carries on.
        On Error GoTo dfhgfd


        ' Builds a file path inside the folder taken from the first registry value.
        strg = zz1 & "\"

        zz = "fjm+aii"
        For lk = 1 To Len(zz)
            strg = strg & Chr(Asc(Mid(zz, lk, 1)) + 3)

        Next lk

        ' The file is opened and closed at once, only to test that it exists and can be read.
        FileOpen(1, strg, OpenMode.Input)
        FileClose(1)


        ' sys holds zz3 and zz4 twice, once inside the combined zz2 and once on their own. The
        ' drive serial number is added only when the start folder has a drive letter.
        zz1 = zz2 & zz1
        zz2 = zz3 & zz4
        dsys = 0
        sys = zz1 & zz2 & zz3 & zz4 & shomedir

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then

            fdrv = fso.GetDrive(fso.GetDriveName(VB.Left(My.Application.Info.DirectoryPath, 2)))
        End If


        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            sys = sys & Str(fdrv.SerialNumber)
        End If

        sys1 = zz1
        sys2 = zz2
        sys3 = zz3
        sys4 = zz4


        For lk = 1 To Len(sys)
            dd = Str(Asc(Mid(sys, lk, 1)))
            dsys = dsys + Val(dd) * (573552)

        Next lk
        sys11 = zz1
        sys22 = zz2
        sys33 = zz3
        sys44 = zz4
        dd = Str(dsys)
        dd = VB.Left(dd, Len(dd) - 1)
        dd = dd & "0"
        dsys = Val(dd)

        ' Unlike in xxx, pro is opened by a relative name, so it is looked up in the current
        ' directory.
        FileOpen(1, "pro", OpenMode.Input)
        Input(1, ss)
        FileClose(1)

        ' The check passes only when the stored number plus 87264 equals dsys exactly. For dsys
        ' 75135310, pro must hold 75048046.
        If Val(ss) + 87264 <> dsys Then
            dsys1 = -1
        End If

578:    dsys5 = 5
        dsys55 = 5

        ' A failed check (dsys1 = -1) shows the kl button so a key can be entered; a passing check
        ' hides it.
        If dsys1 = -1 Then
567:
            kl.Visible = True
            kl.Visible = True
            Exit Sub
        Else
            kl.Visible = False
        End If
        Exit Sub
' Same handling as Met in xxx; a failed file read leaves ss unchanged and the comparison below
' decides.
dfhgfd:
1:

        dsys1 = -1
        Resume Next
2:
        Resume Next
3:
        lk = MsgBox("Не могу зарегистрировать ключ !", 0 + 0 + 16 + 0 + 0, "Ключ")
        kl.Visible = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' "Ключ", shown while the copy runs as a demo: opens the key entry Frame6(2) with the request
    ''' code that tmr8 made. The key is typed into Text15, whose keystrokes start the check of
    ''' Timer5 to Timer8; Command29 closes the entry.
    ''' </summary>
    Private Sub kl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kl.Click
        Frame6(2).Text = "Ключ (код " & s11sys & ")"
        Frame6(2).Visible = True
        Frame6(2).BringToFront()
        Text15.Focus()
    End Sub
    Private Sub Command29_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command29.Click
        Frame6(2).Visible = False
    End Sub
    ''' <summary>
    ''' Runs only while IsInitializing is true. dvv counts change events, so each change must add
    ''' exactly one character to the previous text in sys66. With sys66 "AB" and dvv 3, "ABC"
    ''' passes, but a paste, a deletion or empty text ends the program.
    ''' </summary>
    Private Sub Text15_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.TextChanged
        If Not IsInitializing Then Exit Sub

        dvv = dvv + 1
        Dim i As Short

        If Len(Text15.Text) = 0 Then
            i = MsgBox("Повторите ввод ключа после повторного запуска программы", 0 + 48 + 0 + 0 + 0, "Ответный ключ")
            End
        End If
        If dvv <> Len(Text15.Text) Or (VB.Left(Text15.Text, Len(Text15.Text) - 1)) <> sys66 Then
            i = MsgBox("Повторите ввод ключа после повторного запуска программы", 0 + 48 + 0 + 0 + 0, "Ответный ключ")
            End
        End If

        sys66 = Text15.Text
    End Sub
    ''' <summary>
    ''' Every typed character, including control characters such as backspace, is appended to sys5
    ''' and copied to sys6. Disabling and re-enabling Timer5 restarts its countdown, so its check
    ''' runs only after typing pauses.
    ''' </summary>
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        sys5 = sys5 & Chr(KeyAscii)
        If (sys5 = sys5) Then

            sys6 = sys5
        Else
            sys6 = sys5

        End If
        Timer5.Enabled = False
        Timer5.Enabled = True
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Panel 1 shows the longitudinal mode and panel 6 the transverse mode. Panels 2 to 5 show
    ''' upper and lower step and count, and panels 7 and 8 show transverse step and count, each
    ''' rounded to a whole number by Format "0".
    ''' </summary>
    Private Sub stat()
        If errtg.Checked Then SB1.Items(1).Text = "Прод: проверка"
        If ergr.Checked Then SB1.Items(1).Text = "Прод: подбор"
        SB1.Items(2).Text = "Шаг верхн: " & Format(Val(shp1.Text), "0")
        SB1.Items(3).Text = "Шаг нижн: " & Format(Val(shp.Text), "0")
        SB1.Items(4).Text = "Кол-во верхн: " & Format(Val(ksst.Text), "0")
        SB1.Items(5).Text = "Кол-во нижн: " & Format(Val(krst.Text), "0")
        If efrf1.Checked Then SB1.Items(6).Text = "Попер: проверка"
        If efrf.Checked Then SB1.Items(6).Text = "Попер: подбор"
        SB1.Items(7).Text = "Шаг: " & Format(Val(shh.Text), "0")
        SB1.Items(8).Text = "Кол-во: " & Format(Val(kst3.Text), "0")
        Dim i As Short
        ' The last checked m(i) wins; panel 9 shows the last four characters of its caption, and a
        ' caption ending in "дать" is shown as "Задано".
        For i = 1 To 17
            If m(i).Checked Then SB1.Items(9).Text = VB.Right(m(i).Text, 4)
        Next i
        If SB1.Items(9).Text = "дать" Then SB1.Items(9).Text = "Задано"
        ' With dfr unchecked, panels 1 to 5 are greyed out. With it checked, a disabled shp1 greys
        ' panels 2 and 4, and a disabled shp greys panels 3 and 5.
        If dfr.Checked = True Then
            SB1.Items(5).Enabled = True
            SB1.Items(1).Enabled = True
            SB1.Items(2).Enabled = True
            SB1.Items(3).Enabled = True
            SB1.Items(4).Enabled = True
            If shp1.Enabled = False Then
                SB1.Items(2).Enabled = False
                SB1.Items(4).Enabled = False
            End If
            If shp.Enabled = False Then
                SB1.Items(3).Enabled = False
                SB1.Items(5).Enabled = False
            End If
        Else
            SB1.Items(5).Enabled = False
            SB1.Items(1).Enabled = False
            SB1.Items(2).Enabled = False
            SB1.Items(3).Enabled = False
            SB1.Items(4).Enabled = False

        End If


        ' efr does the same for the transverse panels 6 to 8.
        If efr.Checked = True Then
            SB1.Items(8).Enabled = True
            SB1.Items(6).Enabled = True
            SB1.Items(7).Enabled = True
        Else
            SB1.Items(8).Enabled = False
            SB1.Items(6).Enabled = False
            SB1.Items(7).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A mode panel click calls the handler of the other option, so "проверка" switches to "подбор"
    ''' and back. Step and count panels open their field's click handler only while that field is
    ''' enabled. "Шаг в" and "Шаг н" are matched by prefix so they stay apart from "Шаг:", and panel
    ''' 9 has no action.
    ''' </summary>
    Private Sub SB1_PanelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles _SB1_Panel1.Click, _SB1_Panel2.Click, _SB1_Panel3.Click, _SB1_Panel4.Click, _SB1_Panel5.Click, _SB1_Panel6.Click, _SB1_Panel7.Click, _SB1_Panel8.Click, _SB1_Panel9.Click
        Dim Panel As System.Windows.Forms.ToolStripStatusLabel = CType(eventSender, System.Windows.Forms.ToolStripStatusLabel)

        If VB.Left(Panel.Text, 5) = "Прод:" Then
            If SB1.Items(1).Text = "Прод: проверка" Then
                ergr_Click(ergr, New System.EventArgs())
                Exit Sub
            ElseIf SB1.Items(1).Text = "Прод: подбор" Then
                errtg_Click(errtg, New System.EventArgs())
                Exit Sub
            End If

        End If

        If VB.Left(Panel.Text, 6) = "Попер:" Then
            If SB1.Items(6).Text = "Попер: проверка" Then
                efrf_Click(efrf, New System.EventArgs())
                Exit Sub
            ElseIf SB1.Items(6).Text = "Попер: подбор" Then
                efrf1_Click(efrf1, New System.EventArgs())
                Exit Sub
            End If

        End If


        If VB.Left(Panel.Text, 5) = "Шаг в" And shp1.Enabled = True Then
            shp1_Click(shp1, New System.EventArgs())
        End If
        If VB.Left(Panel.Text, 5) = "Шаг н" And shp.Enabled = True Then
            shp_Click(shp, New System.EventArgs())
        End If
        If VB.Left(Panel.Text, 8) = "Кол-во в" And ksst.Enabled = True Then
            ksst_Click(ksst, New System.EventArgs())
        End If
        If VB.Left(Panel.Text, 8) = "Кол-во н" And krst.Enabled = True Then
            krst_Click(krst, New System.EventArgs())
        End If
        If VB.Left(Panel.Text, 4) = "Шаг:" And shh.Enabled = True Then
            shh_Click(shh, New System.EventArgs())
        End If
        If VB.Left(Panel.Text, 7) = "Кол-во:" And kst3.Enabled = True Then
            kst3_Click(kst3, New System.EventArgs())
        End If

    End Sub
End Class
End Namespace
