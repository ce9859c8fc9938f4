' Redraws the figure once for each selectable option from 6 to 12 by checking that option and
' setting matching toolbar buttons, calling ristt once per option, then puts the user's original
' option and toolbar choices back. When ikons is 0, ristt is called only once with the current
' settings. Flags iop7 and ijjdd are set to 1 around the code's own Checked changes and set back
' afterward.
Option Strict Off
Option Explicit On
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form

    Private Sub rist()
        'отрисовка фигуры
        If FreeFile = 2 Then Exit Sub
        Dim itrans As Double

        If ist28 = 1 Then Exit Sub
        Dim iii As Short
        qsc1z = 0
        '-----------размерные линии--------------

        Call ch3jk()
        ' When ikons is 0 the figure is drawn once with the current settings, and none of the
        ' per-option loop below runs.
        If ikons = 0 Then
            Call ristt()
            Exit Sub
        End If
        '------------------------------------------
        Toolbar3.Visible = 0
        Dim iobr As Short
        Dim io8 As Short
        ' Button states are saved as Boolean text and turned back into Booleans with CBool when
        ' they are restored.
        Dim u1 As String = CStr(_Toolbar3_Button1.Checked)
        Dim u2 As String = CStr(_Toolbar3_Button2.Checked)
        Dim u8 As String = CStr(_Toolbar3_Button4.Checked)
        Dim u9 As String = CStr(_Toolbar3_Button5.Checked)
        Dim u7 As String = CStr(_Toolbar3_Button6.Checked)
        Dim k4x As Short
        ' k4x keeps the option the user had checked; if none is checked, k4x stays 0.
        For iii = 6 To 12
            Option7(iii).Visible = 0
            If Option7(iii).Checked = True Then k4x = iii
        Next iii
        ' Pass 1 draws with ipodp set to the option index and itrpro 0; pass 2 draws with ipodp 0
        ' and itrpro set to the index.
        iobr = 1
        Do

            ' With iqtrans = 1, pass 1 is skipped and only k4x is drawn. For example, k4x = 9
            ' (with iop9 at 0 or 9) gives one ristt call with ipodp 0 and itrpro 9.
            If iqtrans = 1 Then iobr = 2
            For iii = 6 To 12

                If iobr = 1 Then
                    ipodp = iii
                Else
                    ipodp = 0
                End If

                io8 = 0
                If iqtrans = 1 And iii <> k4x Then GoTo metka_7

                ' A nonzero iop9 limits drawing to that one option index.
                If iop9 <> 0 And iop9 <> iii Then GoTo metka_7

                ' iop7 is forced to 1 while the option is checked, then put back to its earlier
                ' value, which io8 holds.
                If iop7 = 1 Then io8 = 1
                iop7 = 1
                If Option7(iii).Enabled Then Option7(iii).Checked = True
                If io8 = 0 Then iop7 = 0
                If iobr = 2 Then
                    itrpro = iii
                Else
                    itrpro = 0
                End If
                ' Options 6 and 12 are skipped when their row-2 st12 entry is zero or blank, or
                ' when Check2(2) or Check2(3) is checked.
                If iii = 6 And (Val(st12(2, iii)) = 0 Or Check2(2).Checked) Then GoTo metka_7
                If iii = 12 And (Val(st12(2, iii)) = 0 Or Check2(3).Checked) Then GoTo metka_7
                If Option7(iii).Enabled Then
                    ijjdd = 1
                    CType(Toolbar3.Items(1), ToolStripButton).Checked = False
                    CType(Toolbar3.Items(2), ToolStripButton).Checked = False
                    CType(Toolbar3.Items(4), ToolStripButton).Checked = False
                    CType(Toolbar3.Items(5), ToolStripButton).Checked = False
                    CType(Toolbar3.Items(6), ToolStripButton).Checked = False
                    ijjdd = 0
                    ' Options 6 and 12 get only buttons 2 and 6. Other options get the user's
                    ' saved buttons when Combo6 is at index 0, otherwise buttons 1 and 4.
                    If iii = 6 Or iii = 12 Then
                        ijjdd = 1
                        CType(Toolbar3.Items(2), ToolStripButton).Checked = True
                        CType(Toolbar3.Items(6), ToolStripButton).Checked = True
                        ijjdd = 0
                    Else

                        ijjdd = 1
                        If Combo6.SelectedIndex = 0 Then
                            CType(Toolbar3.Items(1), ToolStripButton).Checked = CBool(u1)
                            CType(Toolbar3.Items(2), ToolStripButton).Checked = CBool(u2)
                            CType(Toolbar3.Items(4), ToolStripButton).Checked = CBool(u8)
                            CType(Toolbar3.Items(5), ToolStripButton).Checked = CBool(u9)
                            CType(Toolbar3.Items(6), ToolStripButton).Checked = CBool(u7)
                        Else
                            CType(Toolbar3.Items(1), ToolStripButton).Checked = True
                            CType(Toolbar3.Items(4), ToolStripButton).Checked = True
                        End If
                        ijjdd = 0
                    End If

                    Call ristt()
                End If
metka_7:
            Next iii
            iobr = iobr + 1
        Loop While iobr <= 2


        ' Restores the user's option, clears the transfer index and restores the button states,
        ' with ijjdd raised while the buttons change.
        Option7(k4x).Checked = True
        itrpro = 0
        ijjdd = 1
        CType(Toolbar3.Items(1), ToolStripButton).Checked = CBool(u1)
        CType(Toolbar3.Items(2), ToolStripButton).Checked = CBool(u2)
        CType(Toolbar3.Items(4), ToolStripButton).Checked = CBool(u8)
        CType(Toolbar3.Items(5), ToolStripButton).Checked = CBool(u9)
        CType(Toolbar3.Items(6), ToolStripButton).Checked = CBool(u7)
        ijjdd = 0

        ' The toolbar is shown again only when Combo6 is at index 0; otherwise it stays hidden.
        If Combo6.SelectedIndex = 0 Then
            Toolbar3.Visible = 1
        End If

        For iii = 6 To 12
            Option7(iii).Visible = 1
            ' k4x is checked again under the same iop7 guard used in the loop.
            If iop7 = 1 Then
                io8 = 1
            Else
                io8 = 0
            End If
            iop7 = 1
            If k4x = iii Then Option7(iii).Checked = True
            If io8 = 0 Then iop7 = 0
        Next iii
    End Sub
End Class
End Namespace
