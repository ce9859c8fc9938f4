Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs five mesh calculations, S1 to S5, in one pass. It reads a header and then five records
    ''' of 14 fields each from "1.rms" in the home folder. Each record is loaded into the form
    ''' controls, then the calculation runs and its results are appended to "1.rmo". Fields are read
    ''' positionally, so the read order must match the order the file was written in. Any error ends
    ''' the whole application through the handler at the bottom.
    ''' </summary>
    Private Sub wall()

        Dim f1 As Object
        Dim st1 As String
        Dim st2 As String
        Dim st3 As String
        Dim st4 As String
        Dim i As Short
        Dim wert As Short

        ' Every failure goes to the handler, which shows one message and then reaches End. This
        ' includes a missing input file, a short file, or an unconvertible value.
        On Error GoTo 6

        ' The form is reset before reading, so the results do not depend on what the user last
        ' left checked or typed.
        ktre.Text = 1
        mn_progib(0).Checked = False
        hdurr.Checked = True
        Timer8.Enabled = False
        Command1_Click(Command1, New System.EventArgs())

        Op6(0).Checked = True
        ToolTip1.SetToolTip(Text1(27), "Значение с/Q1 , например 40/5000 - сила 5000кг на расстоянии 40см (не дальше точки с МАХ моментом)")
        Text1(27).Text = ""
        If efr.Checked = True Then
            Call efr_Click(efr, New System.EventArgs())
        End If

        ' File 5 stays open for the whole method and is closed only after the S5 record. Each
        ' Input call consumes the next comma-delimited field.
        FileOpen(5, shomedir + "1.rms", OpenMode.Input)
        sys9 = sys8
        sarmogolov = "1"
        iarm_sva = 0
        ' izgib is zeroed just above, so the test below depends only on qdsvn. A zero third field
        ' switches to izgib = 1 and kwall1 = 2.
        izgib = 0
        Input(5, f1)
        ' The first field is scaled by 100 and the third by 1000. For example, 0.4 becomes 40 and
        ' 5 becomes 5000.
        qdsvl = Val(f1) * 100

        Input(5, f1)
        Command8.Text = f1

        Input(5, f1)
        qdsvn = Val(f1) * 1000
        kwall1 = 1
        If qdsvn = 0 And izgib = 0 Then
            izgib = 1
            kwall1 = 2
        End If
        Input(5, f1)
        qkdsvn = Val(f1)

        Input(5, f1)
        mksewji1.Text = f1
        Input(5, f1)
        mksewji.Text = f1

        Input(5, f1)
        kprklkf1.Text = f1
        Input(5, f1)
        ' The field is converted to Boolean when assigned. A value that cannot be converted raises
        ' an error and reaches the handler.
        mnvrprt.Checked = f1
        Input(5, f1)
        kprklkf(2).Checked = f1

        Input(5, f1)
        Text20.Text = f1

        Input(5, f1)
        Combo5.Text = f1

        Input(5, f1)
        Text22.Text = f1

        Input(5, f1)
        Text21.Text = f1

        ' ks77 is the last header field. Everything after it is the five mesh records.
        Input(5, ks77)


        ' The progress window has one step per mesh, so its Maximum of 5 must match the number of
        ' records read below.
        Form1.Label2.Text = ""
        Form1.Label2.Refresh()
        Form1.Label1.Text = "ZENMETRO - Расчет"
        Form1.PB1.Maximum = 5
        Form1.Show()
        Form1.Refresh()
        kwall = 1
        Form1.PB1.Value = 1
        Form1.Label2.Text = "Расчет сетки S1"
        Form1.Label2.Refresh()

        ' The S1 record starts here. Its first field may use a comma as the decimal separator.
        Input(5, f1)

        ' Only the first comma is swapped for a dot, because Val reads only a dot. For "2,5", wert
        ' is 2, and Left "2" + "." + Right "5" gives "2.5".
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        kprklkf1.Text = f1

        Input(5, f1)
        Text1(28).Text = f1

        Input(5, st2)
        ' An empty, zero or non-numeric value gives Val below 0.1 and is forced to "1". A value of
        ' 1 later skips ere_Click and writes "none".
        If Val(st2) < 0.1 Then
            st2 = "1"
        End If
        Text1(17).Text = st2
        Input(5, f1)
        If Val(f1) < 0.1 Then
            f1 = "1"
        End If
        Text1(16).Text = f1
        Text1(26).Text = f1
        st3 = f1

        Input(5, f1)
        ' Only in the S1 record does Combo3 receive the same field as Combo2.
        Combo2.Text = f1


        Combo3.Text = f1
        Input(5, f1)
        Text1(20).Text = f1
        Text1(25).Text = f1
        ' st4 is set only from the S1 record. It is reused in the Text1(27) formula for all five
        ' meshes.
        qdsvzs = Val(f1)
        st4 = f1

        Input(5, f1)
        Text1(5).Text = f1
        Input(5, f1)
        Text1(6).Text = f1

        Input(5, f1)
        Text1(0).Text = f1
        ' Text1(27) is built as (Text1(0)·100 − st4)·3 with one to three decimals, then "/" and
        ' st3. For 1.5, 30 and 2 this gives (150 − 30)·3, so "360.0/2". The comma swap that
        ' follows covers locales where Format writes a comma.
        f1 = VB6.Format(((Val(f1) * 100 - Val(st4)) * 3), "0.0##") + "/" + st3
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        Text1(27).Text = f1

        Input(5, f1)
        Text1(1).Text = f1
        ssoob = "Сетка S1"
        Input(5, f1)
        pra.Text = f1 & " Процент армирования (0-не учитывать)"
        Input(5, f1)
        shp.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"
        shp1.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"
        Input(5, f1)
        ksvpl_ = Val(f1)

        Input(5, f1)
        ksvpl1_ = Val(f1)

        ' ksvog takes the last field read, which is the same value just stored in ksvpl1_.
        ksvog = Val(f1)
        ksvpl = ksvog
        ' When st2 is 1, nothing is calculated for this mesh. Otherwise qsvon is zeroed first and
        ' ere_Click fills the result controls.
        If Val(st2) = 1 Then
        Else
            qsvon = 0
            Call ere_Click(ere, New System.EventArgs())
        End If

4845:
        ' Opening for output replaces any earlier "1.rmo". It is opened once, before the first
        ' result, and every mesh appends to it in order.
        FileOpen(6, shomedir + "1.rmo", OpenMode.Output)
        ' A skipped mesh writes "none" in place of Text3, so each mesh block keeps the same number
        ' of fields.
        If Val(st2) <> 1 Then
            WriteLine(6, Text3.Text)
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, Text4.Text)
        WriteLine(6, Text5.Text)

        WriteLine(6, Text8(1).Text)
        WriteLine(6, Text8(0).Text)

        WriteLine(6, Text24.Text)
        WriteLine(6, Text23.Text)

        ' The results are cleared so that a mesh that skips ere_Click writes empty strings, not
        ' the previous mesh's values.
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""


        WriteLine(6, ssvaya)
        WriteLine(6, ssvayaf)
        ' qsvon is written only in the S1 and S2 blocks. S3 to S5 write two fewer trailing fields,
        ' so the reader of "1.rmo" must follow this layout.
        WriteLine(6, qsvon)

        ' kwall still holds the number of the mesh just written when rntt1 runs. It is advanced
        ' only afterwards.
        Call rntt1()

        kwall = 2
        Form1.PB1.Value = 2
        Form1.Label2.Text = "Расчет сетки S2"
        Form1.Label2.Refresh()

        Input(5, f1)

        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        kprklkf1.Text = f1

        Input(5, f1)
        Text1(28).Text = f1

        Input(5, st2)
        If Val(st2) < 0.1 Then
            st2 = "1"
        End If
        Text1(17).Text = st2
        Input(5, f1)
        If Val(f1) < 0.1 Then
            f1 = "1"
        End If
        Text1(16).Text = f1

        st3 = f1

        Input(5, f1)
        Combo2.Text = f1


        Input(5, f1)
        Text1(20).Text = f1


        Input(5, f1)
        Text1(5).Text = f1
        Input(5, f1)
        Text1(6).Text = f1

        Input(5, f1)
        Text1(0).Text = f1
        f1 = VB6.Format(((Val(f1) * 100 - Val(st4)) * 3), "0.0##") + "/" + st3
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        Text1(27).Text = f1

        Input(5, f1)
        Text1(1).Text = f1
        ssoob = "Сетка S2"
        Input(5, f1)
        pra.Text = f1 & " Процент армирования (0-не учитывать)"
        Input(5, f1)
        shp.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"

        ' In the S2 record, the two trailing fields arrive in the reverse order from S1. ksvog and
        ' ksvpl therefore take the ksvpl_ value here.
        Input(5, f1)
        ksvpl1_ = Val(f1)

        Input(5, f1)
        ksvpl_ = Val(f1)

        ksvog = Val(f1)
        ksvpl = ksvog
        If Val(st2) = 1 Then
        Else
            qsvon = 0
            Call ere_Click(ere, New System.EventArgs())
        End If


4846:
        If Val(st2) <> 1 Then
            WriteLine(6, Text3.Text)
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, Text4.Text)
        WriteLine(6, Text5.Text)

        WriteLine(6, Text8(1).Text)
        WriteLine(6, Text8(0).Text)
        f1 = Text8(0).Text
        WriteLine(6, Text24.Text)
        WriteLine(6, Text23.Text)

        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""


        WriteLine(6, ssvaya)
        WriteLine(6, ssvayaf)
        WriteLine(6, qsvon)
        ' These three assignments are made only in the S2 block, before its rntt1 call. The values
        ' stay set for the later meshes as well.
        kcom = 2
        qdsvn = 0
        kwall1 = 2
        Call rntt1()

        kwall = 3
        Form1.PB1.Value = 3
        Form1.Label2.Text = "Расчет сетки S3"
        Form1.Label2.Refresh()

        Input(5, f1)

        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        kprklkf1.Text = f1

        Input(5, f1)
        Text1(28).Text = f1

        Input(5, st2)
        If Val(st2) < 0.1 Then
            st2 = "1"
        End If
        Text1(17).Text = st2
        Input(5, f1)
        If Val(f1) < 0.1 Then
            f1 = "1"
        End If
        Text1(16).Text = f1

        st3 = f1

        Input(5, f1)
        Combo2.Text = f1


        Input(5, f1)
        Text1(20).Text = f1


        Input(5, f1)
        Text1(5).Text = f1
        Input(5, f1)
        Text1(6).Text = f1

        Input(5, f1)
        Text1(0).Text = f1
        f1 = VB6.Format(((Val(f1) * 100 - Val(st4)) * 3), "0.0##") + "/" + st3
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        Text1(27).Text = f1

        Input(5, f1)
        Text1(1).Text = f1
        ssoob = "Сетка S3"
        Input(5, f1)
        pra.Text = f1 & " Процент армирования (0-не учитывать)"
        Input(5, f1)
        shp.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"

        Input(5, f1)
        ksvpl_ = Val(f1)

        Input(5, f1)
        ksvpl1_ = Val(f1)

        ' From S3 on, ksvpl comes from ksvpl_ directly, and ksvog is not changed.
        ksvpl = ksvpl_
        If Val(st2) = 1 Then
        Else

            Call ere_Click(ere, New System.EventArgs())
        End If


4847:
        If Val(st2) <> 1 Then
            WriteLine(6, Text3.Text)
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, Text4.Text)
        WriteLine(6, Text5.Text)

        WriteLine(6, Text8(1).Text)
        WriteLine(6, Text8(0).Text)

        WriteLine(6, Text24.Text)
        WriteLine(6, Text23.Text)

        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""


        WriteLine(6, ssvaya)
        WriteLine(6, ssvayaf)
        kcom = 2
        Call rntt1()

        kwall = 4
        Form1.PB1.Value = 4
        Form1.Label2.Text = "Расчет сетки S4"
        Form1.Label2.Refresh()

        Input(5, f1)

        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        kprklkf1.Text = f1

        Input(5, f1)
        Text1(28).Text = f1

        Input(5, st2)
        If Val(st2) < 0.1 Then
            st2 = "1"
        End If
        Text1(17).Text = st2
        Input(5, f1)
        If Val(f1) < 0.1 Then
            f1 = "1"
        End If
        Text1(16).Text = f1

        st3 = f1

        Input(5, f1)
        Combo2.Text = f1


        Input(5, f1)
        Text1(20).Text = f1


        Input(5, f1)
        Text1(5).Text = f1
        Input(5, f1)
        Text1(6).Text = f1

        Input(5, f1)
        Text1(0).Text = f1
        f1 = VB6.Format(((Val(f1) * 100 - Val(st4)) * 3), "0.0##") + "/" + st3
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        Text1(27).Text = f1

        Input(5, f1)
        Text1(1).Text = f1
        ssoob = "Сетка S4"
        Input(5, f1)
        pra.Text = f1 & " Процент армирования (0-не учитывать)"

        Input(5, f1)
        shp.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"

        Input(5, f1)
        ksvpl1_ = Val(f1)

        Input(5, f1)
        ksvpl_ = Val(f1)


        ksvpl = ksvpl_
        If Val(st2) = 1 Then
        Else

            Call ere_Click(ere, New System.EventArgs())
        End If


4848:
        If Val(st2) <> 1 Then
            WriteLine(6, Text3.Text)
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, Text4.Text)
        WriteLine(6, Text5.Text)

        WriteLine(6, Text8(1).Text)
        WriteLine(6, Text8(0).Text)

        WriteLine(6, Text24.Text)
        WriteLine(6, Text23.Text)

        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""


        WriteLine(6, ssvaya)
        WriteLine(6, ssvayaf)
        kcom = 2
        Call rntt1()

        kwall = 5
        Form1.PB1.Value = 5
        Form1.Label2.Text = "Расчет сетки S5"
        Form1.Label2.Refresh()

        Input(5, f1)

        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        kprklkf1.Text = f1

        Input(5, f1)
        Text1(28).Text = f1

        Input(5, st2)
        If Val(st2) < 0.1 Then
            st2 = "1"
        End If
        Text1(17).Text = st2
        Input(5, f1)
        If Val(f1) < 0.1 Then
            f1 = "1"
        End If

        Text1(16).Text = f1
        Text1(26).Text = f1
        st3 = f1

        Input(5, f1)
        Combo2.Text = f1


        Input(5, f1)
        Text1(20).Text = f1


        Input(5, f1)
        Text1(5).Text = f1
        Input(5, f1)
        Text1(6).Text = f1

        ' S5 keeps Text1(0) in st1, because its value also decides whether the calculation runs.
        Input(5, st1)
        Text1(0).Text = st1
        f1 = VB6.Format(((Val(st1) * 100 - Val(st4)) * 3), "0.0##") + "/" + st3
        wert = InStr(1, f1, ",", vbTextCompare)
        If wert > 0 Then
            f1 = Strings.Left(f1, wert - 1) + "." + Strings.Right(f1, Len(f1) - wert)
        End If
        Text1(27).Text = f1

        Input(5, f1)
        Text1(1).Text = f1
        ssoob = "Сетка S5"
        Input(5, f1)
        pra.Text = f1 & " Процент армирования (0-не учитывать)"

        Input(5, f1)
        shp.Text = f1 & " Шаг продольной арматуры,мм (0-произвольно)"

        Input(5, f1)
        ksvpl_ = Val(f1)

        Input(5, f1)
        ksvpl1_ = Val(f1)

        ksvpl = ksvpl_
        If Val(st2) = 1 Then
        Else

            ' S5 is calculated only when both st2 and Text1(0) differ from 1. Otherwise "none" is
            ' written, as the condition below repeats.
            If Val(st1) = 1 Then
            Else
                Call ere_Click(ere, New System.EventArgs())
            End If

        End If


4849:
        If Val(st2) <> 1 And Val(st1) <> 1 Then
            WriteLine(6, Text3.Text)
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, Text4.Text)
        WriteLine(6, Text5.Text)

        WriteLine(6, Text8(1).Text)
        WriteLine(6, Text8(0).Text)

        WriteLine(6, Text24.Text)
        WriteLine(6, Text23.Text)

        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""


        WriteLine(6, ssvaya)
        WriteLine(6, ssvayaf)

        ' Both files are closed before the last rntt1 call, unlike the earlier meshes, where rntt1
        ' ran with the files still open.
        FileClose(6)
        FileClose(5)

        Call rntt1()

5:
        End

6:
        ' The result of MsgBox is not used further. Resume 5 leads to End, which terminates the
        ' application rather than returning to the caller.
        i = MsgBox("Не могу удалить предыдущий отчет", vbCritical, "Расчет армирования ростверка")
        Resume 5

    End Sub

End Class
End Namespace
