' Event handlers for the balka form. Status strip panels turn aquamarine under the mouse and take
' the form colour back when it leaves. Clicking the p2, p3 or p4 picture redraws it at the size of
' F4's P1, copies the image into F4 and redraws it at its own size. Command8 cycles a seismic
' level from 6 to 9. Text27 and Text28 exchange data with Form5.TextBox1, which the one-shot
' Timer13 reads. Text28 parses pipe-separated beam data and Text27 handles commands, and each sets
' its own text to a marker value that makes the change it causes exit at once.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Items 1 to 4 are cast to ToolStripButton by the Text28 import, which checks exactly one of
    ''' items 1 and 4 and passes it to Toolbar4_ButtonClick.
    ''' </summary>
    Public WithEvents Toolbar4 As System.Windows.Forms.ToolStrip

    Private Sub _SB1_Panel1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel1.MouseMove
        ' Each MouseMove handler below paints its panel aquamarine, and the matching MouseLeave
        ' handler gives it Me.BackColor again.
        _SB1_Panel1.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel2_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel2.MouseLeave
        _SB1_Panel2.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel2.MouseMove
        _SB1_Panel2.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB3_Panel3_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel3.MouseLeave
        _SB1_Panel3.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel3.MouseMove
        _SB1_Panel3.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel4_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel4.MouseLeave
        _SB1_Panel4.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel4.MouseMove
        _SB1_Panel4.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel5_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel5.MouseLeave
        _SB1_Panel5.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel5.MouseMove
        _SB1_Panel5.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel6_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel6.MouseLeave
        _SB1_Panel6.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel6.MouseMove
        _SB1_Panel6.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel7_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel7.MouseLeave
        _SB1_Panel7.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel7.MouseMove
        _SB1_Panel7.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel8_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel8.MouseLeave
        _SB1_Panel8.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel8.MouseMove
        _SB1_Panel8.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _SB1_Panel9_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _SB1_Panel9.MouseLeave
        _SB1_Panel9.BackColor = Me.BackColor

    End Sub

    Private Sub _SB1_Panel9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _SB1_Panel9.MouseMove
        _SB1_Panel9.BackColor = System.Drawing.Color.Aquamarine
    End Sub

    Private Sub _Text1_11_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub Tb4_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Tb4.ItemClicked

    End Sub

    Private Sub _Text1_3_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub MS6_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    ''' <summary>
    ''' Enlarges p2 to the size of F4.P1, draws it with ris1, hands a copy of the image to F4 and
    ''' draws p2 again at its saved size. p2 stays hidden while it is enlarged.
    ''' </summary>
    Friend Sub p2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles p2.Click
        Dim a, b As Integer
        ' Hiding p2 first keeps the enlarged drawing out of sight on this form.
        p2.Visible = False
        a = p2.Width
        b = p2.Height
        p2.Width = F4.P1.Width
        p2.Height = F4.P1.Height
        ris1()
        ' The clone gives F4 its own image, so the second ris1 call at the small size does not
        ' reach the picture F4 shows.
        F4.P1.Image = p2.Image.Clone
        F4.Text = "Схемы"
        ' Unlike p3_Click and p4_Click, this does not default an empty shf55 to "0", so an empty
        ' value gives the caption " - Шаг сетки, мм" (grid step, mm).
        F4.ewe.Text = shf55 & " - Шаг сетки, мм"
        F4.Show()
        p2.Width = a
        p2.Height = b
        ris1()
        p2.Visible = True
        ' f4setka runs last, after F4 has been shown and p2 restored.
        f4setka()

    End Sub

    Private Sub p4_MouseClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles p4.MouseClick

    End Sub

    ''' <summary>
    ''' Follows the same steps as p2_Click but draws with risq.
    ''' </summary>
    Friend Sub p3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles p3.Click
        Dim a, b As Integer
        p3.Visible = False
        a = p3.Width
        b = p3.Height
        p3.Width = F4.P1.Width
        p3.Height = F4.P1.Height
        risq()
        F4.P1.Image = p3.Image.Clone
        F4.Text = "Эпюра Q (т)"
        F4.Show()
        ' An empty grid step is stored as "0", so the caption reads "0 - Шаг сетки, мм" and later
        ' clicks see "0" too.
        If shf55 = "" Then shf55 = "0"
        F4.ewe.Text = shf55 & " - Шаг сетки, мм"
        p3.Width = a
        p3.Height = b
        risq()
        p3.Visible = True

        f4setka()

    End Sub

    ''' <summary>
    ''' Follows the same steps as p2_Click with two differences. p4 is made 30 pixels shorter than
    ''' F4.P1, and ch3jk runs before each drawing.
    ''' </summary>
    Friend Sub p4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles p4.Click
        Dim a, b As Integer
        p4.Visible = False
        a = p4.Width
        b = p4.Height
        p4.Width = F4.P1.Width
        p4.Height = F4.P1.Height - 30
        ch3jk()
        ' In this single-line If, both qmpre = 0 and rism() belong to the ikons = 0 branch. Any
        ' other ikons draws with risq.
        If ikons = 0 Then qmpre = 0 : rism() Else risq()
        F4.P1.Image = p4.Image.Clone
        F4.Text = "Эпюра M (тм)"
        F4.Show()
        If shf55 = "" Then shf55 = "0"
        F4.ewe.Text = shf55 & " - Шаг сетки, мм"
        ' After the saved size is restored, ch3jk and the drawing run again so that p4 matches its
        ' normal size.
        p4.Width = a
        p4.Height = b
        ch3jk()
        If ikons = 0 Then qmpre = 0 : rism() Else risq()
        p4.Visible = True

        f4setka()

    End Sub

    ''' <summary>
    ''' Val reads the leading number of the caption, so "7 баллов - сейсмика" gives 7. Each click
    ''' moves 6 to 7, 7 to 8, 8 to 9 and 9 back to 6. A caption starting with any other number
    ''' leaves the button unchanged.
    ''' </summary>
    Private Sub Command8_Click_1(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command8.Click

        If Val(Command8.Text) = 6 Then
            Command8.Text = "7 баллов - сейсмика"
            ' FromOle takes BGR order, so &HFFFF&, &H80FF& and &HFF& give yellow, orange and red
            ' as the level rises. Level 6 uses Lime.
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
            p2.Focus()
        ElseIf Val(Command8.Text) = 7 Then

            Command8.Text = "8 баллов - сейсмика"
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
            p2.Focus()
        ElseIf Val(Command8.Text) = 8 Then

            Command8.Text = "9 баллов - сейсмика"
            Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            p2.Focus()
        ElseIf Val(Command8.Text) = 9 Then

            Command8.Text = "6 баллов - сейсмика"
            Command8.BackColor = System.Drawing.Color.Lime
            p2.Focus()
        End If


    End Sub

    Private Sub _Option7_6_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Option7_6.CheckedChanged

    End Sub

    Private Sub _Option7_7_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Option7_7.CheckedChanged

    End Sub



    Private Sub _mnuspravka3_4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _mnuspravka3_4.Click

    End Sub


    Private Sub _Label3_34_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)


    End Sub

    Private Sub _Command9_13_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Command9_13.Click

    End Sub
    Private Sub _Op6_0_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub _Command9_5_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub


    Private Sub balka_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub _Command9_3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)


    End Sub


    Private Sub _cmdrasch_0_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)


    End Sub


    Private Sub _Text1_10_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    ' A click on Calculate starts a new fire resistance check: cmdrasch_Click runs ogne1 only with
    ' iogne = -1, and ogne1 leaves 0 to 3 behind. This handler is joined before the array's, so it
    ' runs first.
    Private Sub _cmdrasch_1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _cmdrasch_1.Click
        iogne = -1

    End Sub

    Private Sub Toolbar3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Toolbar3.Click

    End Sub

    Private Sub cmd2_Click1(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd2.Click
        ' Makes both cmdrasch buttons visible again, hides cmd2 itself and re-enables Combo1(1),
        ' Command7 and ere.
        cmdrasch(1).Visible = True
        cmdrasch(0).Visible = True
        cmd2.Visible = False
        Combo1(1).Enabled = True

        Command7.Enabled = True
        ere.Enabled = True

    End Sub

    Private Sub _Command9_4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub balka_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)


    End Sub


    Private Sub Text27_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text27.TextChanged
        ' The handler acts only while IsInitializing is True.
        If Not IsInitializing Then Exit Sub
        If Text27.Text = "!" Then Exit Sub
        If Val(Text27.Text) > 0 Then Exit Sub

        ' "end" closes Form4 and ends the whole process with End. Val("end") is 0, so this word
        ' gets past the line above.
        If Text27.Text = "end" Then
            Form4.Close()
            End
        End If

        ' Any other text runs svaya. Form5.TextBox1 and the file bl_tr_xxx in shomedir then both
        ' receive "123".
        svaya()
        Text27.Text = "!"
        Form5.TextBox1.Text = "123"
        Form5.Text = "Zenmetro_sv_xxx1"
        FileOpen(1, shomedir & "bl_tr_xxx", OpenMode.Output)
        WriteLine(1, "123")
        FileClose(1)

    End Sub

    Private Sub Text28_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text28.TextChanged

        ' rom collects one field character by character. pripo holds the part of field 9 after
        ' "/". ist counts the fields finished so far.
        Dim rom, pripo As String
        Dim ist, q1, q2, q3, q4 As Short
        If Not IsInitializing Then Exit Sub
        ' Nothing is imported when the program was started with command-line arguments.
        If Command() <> "" Then Exit Sub

        ' "start", "ok" and "ok!" are marker values, among them the ones written at ris1, and they
        ' are not data.
        If Text28.Text = "start" Or Text28.Text = "ok" Or Text28.Text = "ok!" Then Exit Sub

        Me.Show()
        Me.Focus()


        ' The dialog asks whether to import the received data, since the current unsaved
        ' calculation will be lost. MsgBox returns 7 for No, which skips the import and only
        ' writes the marker at ris1.
        q1 = MsgBox("Получены данные из программы ZENMETRO-Ростверк. Текущий расчет будет потерян, если не сохранен. Импортировать данные? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Импорт данных")
        If q1 = 7 Then GoTo ris1
        ' ist28 stays 1 for the whole parse and the grid resets, and it goes back to 0 before the
        ' final recalculation.
        ist28 = 1
        ist = 0
        Option7(7).Checked = True
        If kfw = 9960 Then Command7_Click(Command7, New System.EventArgs())
        Check2(2).CheckState = System.Windows.Forms.CheckState.Unchecked
        Check2(3).CheckState = System.Windows.Forms.CheckState.Unchecked
        Check2(0).CheckState = System.Windows.Forms.CheckState.Unchecked
        ' A field ends at each "|". Text after the last "|" is never processed, and fields after
        ' the thirteenth are counted but ignored.
        For q1 = 1 To Len(Text28.Text)
            rom = rom + Mid(Text28.Text, q1, 1)
            If Microsoft.VisualBasic.Right(rom, 1) = "|" Then
                ist = ist + 1
                rom = Microsoft.VisualBasic.Left(rom, Len(rom) - 1)
                ' Only the first comma becomes a dot, so "2,5" is read by Val as 2.5 and not as 2.
                q2 = InStr(1, rom, ",", CompareMethod.Text)
                If q2 > 0 Then
                    rom = Microsoft.VisualBasic.Left(rom, q2 - 1) & "." & Microsoft.VisualBasic.Right(rom, Len(rom) - q2)
                End If


                Select Case ist

                    Case 1
                        ' Values 1 to 5 select indexes 0 to 4, and anything above 5 selects index
                        ' 4. A value of 0 gives index -1.
                        If Val(rom) > 5 Then
                            Combo6.SelectedIndex = 4
                        Else
                            Combo6.SelectedIndex = Val(rom) - 1
                        End If
                    Case 2
                        ss = VB6.Format(((Val(rom)) / 1000 + 0.1), "0.0##")
                        q2 = InStr(1, ss, ",", CompareMethod.Text)
                        If q2 > 0 Then
                            ss = Microsoft.VisualBasic.Left(ss, q2 - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - q2)
                        End If
                        For q3 = 7 To 11 ' обрезанное вылетание для оформления
                            st12(2, q3) = ss
                        Next
                        Text1(2).Text = ss

                    Case 3
                        ' Text1(0) is filled here, before field 4, which compares against it. The
                        ' same value goes into st12 row 0, columns 6 to 12.
                        Text1(0).Text = Replace(VB6.Format(((Val(rom)) / 1000), "0.0##"), ",", ".")
                        For q3 = 6 To 12
                            st12(0, q3) = Text1(0).Text
                        Next
                    Case 4
                        ss = VB6.Format(((Val(rom)) / 1000), "0.0##")
                        q2 = InStr(1, ss, ",", CompareMethod.Text)
                        If q2 > 0 Then
                            ss = Microsoft.VisualBasic.Left(ss, q2 - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - q2)

                        End If
                        ' Field 4 is kept only when it exceeds field 3. With fields of 200 and 500
                        ' mm, for example, 0.5 > 0.2, so "0.5" is stored in columns 6 and 12.
                        ' Otherwise "0" is stored.
                        If Val(ss) > Val(Text1(0).Text) Then
                            st12(2, 6) = ss
                            st12(2, 12) = ss
                        Else
                            st12(2, 6) = "0"
                            st12(2, 12) = "0"
                        End If

                    Case 5
                        Text1(1).Text = Replace(VB6.Format(((Val(rom)) / 1000), "0.0##"), ",", ".")
                        For q3 = 6 To 12
                            st12(1, q3) = Text1(1).Text
                        Next
                    Case 6
                        ' A value of 0 checks button 1 and also adds 2 to ist, so the next two
                        ' fields are numbered 9 and 10. Text1(23) and the field-8 overwrite of
                        ' Text1(1) are then never applied.
                        If Val(rom) = 0 Then
                            CType(Toolbar4.Items(1), System.Windows.Forms.ToolStripButton).Checked = True
                            CType(Toolbar4.Items(2), System.Windows.Forms.ToolStripButton).Checked = False
                            CType(Toolbar4.Items(3), System.Windows.Forms.ToolStripButton).Checked = False
                            CType(Toolbar4.Items(4), System.Windows.Forms.ToolStripButton).Checked = False
                            Toolbar4_ButtonClick(Toolbar4.Items(1), New System.EventArgs)
                            ist = ist + 2

                        End If
                        If Val(rom) = 1 Then
                            CType(Toolbar4.Items(1), System.Windows.Forms.ToolStripButton).Checked = False
                            CType(Toolbar4.Items(2), System.Windows.Forms.ToolStripButton).Checked = False
                            CType(Toolbar4.Items(3), System.Windows.Forms.ToolStripButton).Checked = False
                            CType(Toolbar4.Items(4), System.Windows.Forms.ToolStripButton).Checked = True
                            Toolbar4_ButtonClick(Toolbar4.Items(4), New System.EventArgs)
                        End If
                        Toolbar4.Refresh()
                    Case 7

                        Text1(23).Text = Replace(VB6.Format(((Val(rom)) / 1000), "0.0##"), ",", ".")

                    Case 8
                        ' Text1(15) keeps the width set by field 5 before field 8 replaces it.
                        Text1(15).Text = Text1(1).Text
                        Text1(1).Text = Replace(VB6.Format(((Val(rom)) / 1000), "0.0##"), ",", ".")
                        For q3 = 6 To 12
                            st12(1, q3) = Text1(1).Text
                        Next

                    Case 9
                        ' For "1000/0.3", Val reads 1000 up to the slash and pripo is "0.3".
                        ' Text10 becomes 0.3 and Text100 becomes 0.7. Without a slash the whole
                        ' value goes to Text10 and Text100 is 0.
                        If InStr(1, rom, "/", CompareMethod.Binary) > 0 Then
                            pripo = Microsoft.VisualBasic.Right(rom, Len(rom) - InStr(1, rom, "/", CompareMethod.Binary))
                            Text10.Text = Replace(VB6.Format((((Val(rom)) * Val(pripo)) / 1000), "0.0##"), ",", ".")
                            Text100.Text = Replace(VB6.Format((((Val(rom)) * (1 - Val(pripo))) / 1000), "0.0##"), ",", ".")
                        Else
                            Text10.Text = Replace(VB6.Format(((Val(rom)) / 1000), "0.0##"), ",", ".")
                            Text100.Text = "0"
                        End If
                        For q3 = 6 To 12
                            st13(0, q3) = Text10.Text
                            st13(1, q3) = Text100.Text
                        Next
                    Case 10
                        ' Field 10 selects one of the m menu items, offset by 5 from the value
                        ' received, and runs its click handler.
                        m_Click(m(Val(rom) + 5), New System.EventArgs())

                    Case 11

                        Combo2.SelectedIndex = Val(rom)

                    Case 12
                        Combo4.SelectedIndex = Val(rom)

                    Case 13
                        Combo5.SelectedIndex = Val(rom)

                End Select
                rom = ""

            End If
        Next q1

        ' Rows 2 to 7 of st13 are cleared for columns 6 to 12, so only the rows 0 and 1 written by
        ' field 9 keep values.
        For q3 = 6 To 12
            For q4 = 2 To 7
                st13(q4, q3) = "0"
            Next
        Next


        For q3 = 6 To 12
            ' Setting Rows to 1 and then to 2 drops every data row and leaves one empty row under
            ' the header in each grid. The grids on this form are reset once per pass, which has
            ' the same effect.
            formq.MS1(q3).Rows = 1
            formq.MS1(q3).Rows = 2
            MS1.Rows = 1
            MS1.Rows = 2
            formq.MS4(q3).Rows = 1
            formq.MS4(q3).Rows = 2
            MS4.Rows = 1
            MS4.Rows = 2
            formq.MS5(q3).Rows = 1
            formq.MS5(q3).Rows = 2
            MS5.Rows = 1
            MS5.Rows = 2
            formq.MS6(q3).Rows = 1
            formq.MS6(q3).Rows = 2
            MS6.Rows = 1
            MS6.Rows = 2
        Next

        ist28 = 0
        ' Removes the 0.1 added while field 2 was parsed, so the calculation below sees the plain
        ' value.
        ss = VB6.Format((Val(Text1(2).Text) - 0.1), "0.0##")
        q2 = InStr(1, ss, ",", CompareMethod.Text)
        If q2 > 0 Then
            ss = Microsoft.VisualBasic.Left(ss, q2 - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - q2)
        End If
        For q3 = 7 To 11 ' обрезанное вылетание для оформления
            st12(2, q3) = ss
        Next
        Text1(2).Text = ss
        ' izaplent is 1 only during this calculation run and is set back to 0 straight after it.
        izaplent = 1
        rasch_prolet_Click(rasch_prolet, New System.EventArgs())
        izaplent = 0

ris1:
        ' The marker is "ok!" while kl is visible and "ok" otherwise. Timer13 passes a new "2_"
        ' message into Text28 only when the marker is "ok".
        If kl.Visible = True Then
            Text28.Text = "ok!"
        Else

            Text28.Text = "ok"
        End If
        ' Resets the channel to "123". The next tick then sends it to Text27, where Val("123") > 0
        ' makes it exit.
        Form5.TextBox1.Text = "123"

    End Sub


    ''' <summary>
    ''' Timer13 disables itself, so each Enabled = True gives exactly one read of Form5.TextBox1.
    ''' </summary>
    Private Sub Timer13_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer13.Tick
        Dim son As String
        Timer13.Enabled = False
        son = Form5.TextBox1.Text
        ' A "2_" message becomes the new Text28 text without its prefix, which starts the import.
        ' This only happens while Text28 shows "ok". In any other state the message is dropped.
        If Microsoft.VisualBasic.Left(son, 2) = "2_" And Text28.Text = "ok" Then Text28.Text = Microsoft.VisualBasic.Right(son, Len(son) - 2) : GoTo rss
        If Microsoft.VisualBasic.Left(son, 2) = "2_" And Text28.Text <> "ok" Then GoTo rss


        ' All text without the "2_" prefix goes to Text27.
        Text27.Text = son
rss:

    End Sub


    Private Sub _Command9_1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Command9_1.Click
        ' Sets the main form to Normal and centred, then makes it visible, shows it and gives it
        ' focus.
        Ui.MainForm.WindowState = System.Windows.Forms.FormWindowState.Normal

        Ui.MainForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Ui.MainForm.Visible = True
        Ui.MainForm.Show()
        Ui.MainForm.Focus()
    End Sub

    Private Sub _mnuspravka_2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _mnuspravka_2.Click

    End Sub
End Class
End Namespace
