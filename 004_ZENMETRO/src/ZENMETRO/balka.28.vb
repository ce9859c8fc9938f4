' Finds, over columns 6 to 12 of the st12 and st13 tables, the largest value (maxn, into jmaxn)
' and the sum of row 2 of st12 (qlobb, into qlob). Combo6 decides which columns count: at index 0
' the toolbar buttons govern columns 6 and 12, and otherwise Check2 and Option7 do.
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' jmaxn starts at 0, so a negative value never becomes the maximum.
    ''' </summary>
    Private Sub maxn()
        Dim i As Short
        Dim j As Short
        Dim i2 As Double
        jmaxn = 0
        i = 6

        Do
            ' With index 0 and Button6 checked, only column 7 is used: column 6 jumps past the
            ' disable checks, and the exit test before the increment stops after column 7.
            If Combo6.SelectedIndex = 0 And _Toolbar3_Button6.Checked And i = 6 Then
                i = 7
                GoTo 14
            End If
            ' Disabled columns 8 to 11 go straight to the increment and add nothing.
            If Option7(i).Enabled = False And i > 7 And i < 12 Then GoTo 10
            'Если отключено
            If i = 6 And (Combo6.SelectedIndex = 0 And _Toolbar3_Button2.Checked Or Val(st12(2, i)) = 0) Then i = 7
            If i = 6 And (Combo6.SelectedIndex > 0 And Check2(2).Checked Or Val(st12(2, i)) = 0) Then i = 7
            ' Column 12 is the last column, so skipping it ends the loop.
            If i = 12 And (Combo6.SelectedIndex = 0 And _Toolbar3_Button5.Checked Or Val(st12(2, i)) = 0) Then Exit Do
            If i = 12 And (Combo6.SelectedIndex > 0 And Check2(3).Checked Or Val(st12(2, i)) = 0) Then Exit Do
14:         qrtqsv = 0
            Dim m2 As Double
            m2 = 0
            If Ch3.Checked = True And Ch4.Checked = True Then
                qrtqsv = Val(st13(0, i)) + Val(st13(4, i)) + Val(st13(1, i)) + Val(st13(5, i))
                i2 = Val(st13(0, i)) + Val(st13(2, i)) + Val(st13(1, i)) + Val(st13(3, i))
            End If
            If Ch3.Checked = True And Ch4.Checked = False Then
                qrtqsv = Val(st13(0, i)) + Val(st13(4, i))
                i2 = Val(st13(0, i)) + Val(st13(2, i))
            End If
            If Ch3.Checked = False And Ch4.Checked = True Then
                qrtqsv = Val(st13(1, i)) + Val(st13(5, i))
                i2 = Val(st13(1, i)) + Val(st13(3, i))
            End If
            If usv.Checked = True And Ch3.Checked = True Then
                qrtqsv += 2.75 * Val(st12(0, i)) * Val(st12(1, i))
            End If
            If usv.Checked = True And Ch3.Checked = True Then
                i2 += 2.75 * Val(st12(0, i)) * Val(st12(1, i))
            End If

            q = 0
            If (Val(st13(6, i)) > 0 And Ch3.Checked = True) Or (Val(st13(7, i)) > 0 And Ch4.Checked = True) Then
                If (Val(st13(6, i)) > 0 And Ch3.Checked = True) Then q = Val(st13(6, i))
                If (Val(st13(7, i)) > 0 And Ch4.Checked = True) Then q = q + Val(st13(7, i))
                ' For example, sums 10 and 6 with row 6 at 3 give 8 + 3 = 11.
                q = (i2 + qrtqsv) / 2 + q
            End If

            If (qrtqsv > jmaxn) Then jmaxn = qrtqsv
            If (i2 > jmaxn) Then
                jmaxn = i2
            End If
            If q > jmaxn Then
                jmaxn = q
            End If

            ' This reads rows 1 to Rows-2 and leaves out row 0 and the last row.
            For j = 1 To formq.MS6(i).Rows - 2
                formq.MS6(i).Row = j
                formq.MS6(i).Col = 1
                If jmaxn < Val(formq.MS6(i).Text) Then jmaxn = Val(formq.MS6(i).Text)
            Next

10:         If Combo6.SelectedIndex = 0 And _Toolbar3_Button6.Checked And i = 7 Then Exit Do
            i = i + 1
        Loop Until i > 12

    End Sub

    ''' <summary>
    ''' At index 0, column 7 always counts. Otherwise columns 6 and 12 count while their Check2 box
    ''' is clear, and columns 7 to 11 count while their Option7 is enabled.
    ''' </summary>
    Private Sub qlobb()

        qlob = 0
        If Combo6.SelectedIndex = 0 Then qlob = Val(st12(2, 7))
        If Combo6.SelectedIndex = 0 And _Toolbar3_Button1.Checked Then qlob = qlob + Val(st12(2, 6))
        If Combo6.SelectedIndex = 0 And _Toolbar3_Button4.Checked Then qlob = qlob + Val(st12(2, 12))
        If Combo6.SelectedIndex > 0 Then
            qlob = 0
            If Check2(2).Checked = False Then qlob = qlob + Val(st12(2, 6))
            If Check2(3).Checked = False Then qlob = qlob + Val(st12(2, 12))
            Dim i As Short
            For i = 7 To 11
                If Option7(i).Enabled = True Then qlob = qlob + Val(st12(2, i))
            Next i
        End If
    End Sub
End Class
End Namespace
