' Runs six reinforcement calculations, captioned S1 to S6, from a parameter file, writes their
' results to a report file, then ends the application. The ton method reads values in a fixed
' order from 1.rms in shomedir and copies each into this form's controls. For each block whose
' values allow it, ton calls the cmdrasch_Click handler for item 1, which works from what those
' controls now hold. After each block it writes Text3 (or "none"), Text4 and Text5 to 1.rmo and
' clears them, so the controls carry data between the input file, the calculation and the report.
' Form1 acts as a progress window during the run.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    ''' <summary>
    ''' ton writes to indices 0, 1, 5, 6, 16, 17, 20, 25, 26, 27 and 28 of this array, filling them
    ''' with values from the parameter file or with values derived from it.
    ''' </summary>
    Public WithEvents Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    ''' <summary>
    ''' ton invokes item 1 of this array directly, once for each block that passes its sloi test.
    ''' </summary>
    Public WithEvents cmdrasch As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents mn_progib As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray

    ''' <summary>
    ''' Reads 68 values from 1.rms: eight header values, then six blocks of ten, each block starting
    ''' with the value that becomes tz and then sloi. Because Input reads file 5 sequentially,
    ''' adding, removing or reordering any Input call shifts every later value into the wrong
    ''' control. Once the error handler is set, every path reaches End, so the method never returns
    ''' to its caller.
    ''' </summary>
    Private Sub ton()

        ' This state is set before the calls below, so both click handlers run with Timer8 stopped
        ' and hdurr checked.
        mn_progib(0).Checked = False
        efr.Checked = False
        hdurr.Checked = True
        Timer8.Enabled = False
        Dim dlina As Object, sloi As String


        ' Both handlers run before 1.rms is opened, so any control they fill that ton also fills
        ' is overwritten by the file values below.
        Command1_Click(Command1, New System.EventArgs())
        Command4_Click(Command4, New System.EventArgs())


        ' File number 5 stays open for the whole run, and each Input below takes its next comma-
        ' or line-separated value.
        FileOpen(5, shomedir & "1.rms", OpenMode.Input)
        Input(5, dlina) : mksewji1.Text = dlina
        Input(5, dlina) : mksewji.Text = dlina
        Input(5, dlina) : kprklkf1.Text = dlina
        ' dlina is an Object and Option Strict is off, so this value is converted to Boolean at
        ' run time, and a value that cannot be converted raises an error.
        Input(5, dlina) : mnvrprt.Checked = dlina
        Input(5, dlina) : Text20.Text = dlina
        Input(5, dlina) : Combo5.Text = dlina
        Input(5, dlina) : Text22.Text = dlina
        Input(5, dlina) : Text21.Text = dlina

        Form1.Label2.Text = ""
        Form1.Label2.Refresh()
        Form1.Label1.Text = "ZENMETRO - Тоннель"
        ' A Maximum of 6 matches the six blocks, because PB1.Value is set to each block's number
        ' as that block starts.
        Form1.PB1.Maximum = 6
        Form1.Show()
        ' kton holds the number of the block being processed, from 1 to 6, while that block's
        ' calculation runs.
        Form1.Refresh() : kton = 1
        Form1.PB1.Value = 1
        Form1.Label2.Text = "Расчет сетки S1"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Dim dlina1, tz, smesh, tzinso, sloi1 As String
        Dim otv As Short
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        ' In S1, the value read into Text1(28) also goes to Text1(26) and becomes tz, the part
        ' after the slash in Text1(27).
        Text1(26).Text = dlina : tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        ' Combo3 takes the same value as Combo2, and Module1.sys9 is set from Module1.sys8; later
        ' blocks update only Combo2, so both of these keep what S1 set.
        Combo3.Text = dlina : Module1.sys9 = Module1.sys8
        Input(5, dlina) : Text1(20).Text = dlina
        ' smesh keeps the Text1(20) value for the Text1(27) formula, and only S1 also shows it in
        ' Text1(25).
        Text1(25).Text = dlina : smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        Input(5, dlina) : Text1(0).Text = dlina
        ' Example: Text1(0) = 0.25 and smesh = 5 give (25 - 5) * 3 = 60, formatted with no
        ' decimals, so Text1(27) becomes "60/" followed by tz. Val reads only leading numeric
        ' text, so an empty value counts as 0.
        Text1(27).Text = VB6.Format(((Val(dlina) * 100 - Val(smesh)) * 3), "0") + "/" + tz 'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S1"
        ' The number comes before the caption, so Val on this text gives it back: "25 Процент..."
        ' yields 25, because Val stops at the first letter.
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        ' Only S1 sets shp1; the later blocks change shp alone.
        shp1.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        ' Because the Then branch is empty, a block is calculated only when sloi is nonzero; an
        ' empty or non-numeric sloi gives Val 0, so that block is skipped.
        If Val(sloi) = 0 Then
        Else
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
        End If
        ' From here on, any runtime error, not only a failed report open, shows the same message
        ' and ends the run. Errors while reading the
        ' header and S1 fields above are not caught by this handler.
        On Error GoTo 6
4845:   FileOpen(6, shomedir & "1.rmo", OpenMode.Output)
        ' Opening 1.rmo in Output mode replaces any earlier file, and each block then adds three
        ' lines. A full run therefore writes 18 lines, in S1 to S6 order.
        If Val(sloi) <> 0 Then
            ' Text3 is written only when the calculation ran; otherwise "none" marks the skipped
            ' block. Text4 and Text5 are written either way.
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        ' Clearing these boxes stops one block's results from being written again under the next
        ' block. For a skipped block, nothing in this method refills them, so its Text4 and Text5
        ' lines are empty, except in S1, which writes whatever they held before.
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""
        kton = 2
        Form1.PB1.Value = 2
        Form1.Label2.Text = "Расчет сетки S2"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        ' In the later blocks, tz still comes from the value just read into Text1(28), but
        ' Text1(26) and Text1(25) keep their S1 values.
        tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        Input(5, dlina) : Text1(20).Text = dlina
        smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        Input(5, dlina) : Text1(0).Text = dlina
        Text1(27).Text = VB6.Format(((Val(dlina) * 100 - Val(smesh)) * 3), "0") + "/" + tz 'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S2"
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        If Val(sloi) = 0 Then
        Else
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
        End If
4846:   If Val(sloi) <> 0 Then
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""
        kton = 3
        Form1.PB1.Value = 3
        Form1.Label2.Text = "Расчет сетки S3"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        Input(5, dlina) : Text1(20).Text = dlina
        smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        Input(5, dlina) : Text1(0).Text = dlina
        Text1(27).Text = VB6.Format(((Val(dlina) * 100 - Val(smesh)) * 3), "0") + "/" + tz  'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S3"
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        If Val(sloi) = 0 Then
        Else
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
        End If
4847:   If Val(sloi) <> 0 Then
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""
        kton = 4
        Form1.PB1.Value = 4
        Form1.Label2.Text = "Расчет сетки S4"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        Input(5, dlina) : Text1(20).Text = dlina
        smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        Input(5, dlina) : Text1(0).Text = dlina
        Text1(27).Text = VB6.Format(((Val(dlina) * 100 - Val(smesh)) * 3), "0") + "/" + tz  'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S4"
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        If Val(sloi) = 0 Then
        Else
            cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
        End If
4848:   If Val(sloi) <> 0 Then
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""
        kton = 5
        Form1.PB1.Value = 5
        Form1.Label2.Text = "Расчет сетки S5"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        Input(5, dlina) : Text1(20).Text = dlina
        smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        ' Here Text1(0) goes into dlina1, so the formula below uses dlina1.
        Input(5, dlina1) : Text1(0).Text = dlina1
        Text1(27).Text = VB6.Format(((Val(dlina1) * 100 - Val(smesh)) * 3), "0") + "/" + tz  'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S5"
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        If Val(sloi) = 0 Then
        Else
            ' S5 and S6 add a second test: the Text1(0) value in dlina1 must also be nonzero, so a
            ' zero there skips the calculation even when sloi is set.
            If Val(dlina1) = 0 Then
            Else
                cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            End If
        End If

4849:   If Val(sloi) <> 0 And Val(dlina1) <> 0 Then
            ' The write test matches the calculation test above, so Text3 is written exactly when
            ' cmdrasch ran for this block.
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""
        kton = 6
        Form1.PB1.Value = 6
        Form1.Label2.Text = "Расчет сетки S6"
        Form1.Label2.Refresh()

        'Входные параметры
        Input(5, dlina) : Text1(28).Text = dlina
        Input(5, sloi) : Text1(17).Text = sloi
        Text1(16).Text = "1"

        tz = dlina
        Input(5, dlina) : Combo2.Text = dlina
        Input(5, dlina) : Text1(20).Text = dlina
        smesh = dlina
        Input(5, dlina) : Text1(5).Text = dlina
        Input(5, dlina) : Text1(6).Text = dlina
        Input(5, dlina1) : Text1(0).Text = dlina1
        ' S6 uses dlina1 both in the Text1(27) formula and in the skip test, the same as S5.
        Text1(27).Text = VB6.Format(((Val(dlina1) * 100 - Val(smesh)) * 3), "0") + "/" + tz  'марка бетона
        Input(5, dlina) : Text1(1).Text = dlina
        ssoob = "Сетка S6"
        Input(5, dlina) : pra.Text = CStr(dlina & " Процент армирования (0-не учитывать)")
        Input(5, dlina) : shp.Text = CStr(dlina & " Шаг продольной арматуры,мм (0-произвольно)")
        If Val(sloi) = 0 Then
        Else
            If Val(dlina1) = 0 Then
            Else
                cmdrasch_Click(cmdrasch.Item(1), New System.EventArgs())
            End If
        End If

4850:   If Val(sloi) <> 0 And Val(dlina1) <> 0 Then
            WriteLine(6, CStr(Text3.Text))
        Else
            WriteLine(6, "none")
        End If
        WriteLine(6, CStr(Text4.Text))
        WriteLine(6, CStr(Text5.Text))
        Text3.Text = ""
        Text4.Text = ""
        Text5.Text = ""

        FileClose(2)
        FileClose(1)

        ' After Form4 and Form1 close, End at label 5 stops the application, so no code after the
        ' call to ton runs.
        Form4.Close() : Form1.Close()
5:      End

6:      otv = MsgBox("Не могу удалить предыдущий отчет", MsgBoxStyle.Critical, "Расчет армирования ростверка")
        ' The run ends after the message.
        Resume 5
    End Sub


End Class
End Namespace
