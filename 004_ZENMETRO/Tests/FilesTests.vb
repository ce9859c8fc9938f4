Imports System.IO
Imports Xunit
Imports ZENMETRO

' balka's files (save and open), its command-line batch run, and the link with its companion program.
Public Class FilesTests
    Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub SaveThenOpenGivesBackTheInputs()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "zen7_section.txt")
        File.Delete(path)
        Dim f As balka = Start()
        Dim boxes As New List(Of String)
        Try
            f.Invoke(Sub()
                         f.Text1(0).Text = "0.25" : f.Text1(17).Text = "300000" : f.Combo2.Text = "4450 (A500)"
                         AnswerFileDialog(Sub() f.mnuSAVEAS.PerformClick(), path)
                         f.Text1(0).Text = "0.3" : f.Text1(17).Text = "1" : f.Combo2.Text = "2250 (A-I)"
                         AnswerFileDialog(Sub() f.mnuOPEN.PerformClick(), path, boxes)
                     End Sub)
            Assert.Empty(boxes)
            Assert.Equal("0.25", Read(f, Function() f.Text1(0).Text))
            Assert.Equal("300000", Read(f, Function() f.Text1(17).Text))
            Assert.Equal("4450 (A500)", Read(f, Function() f.Combo2.Text))
        Finally
            Close(f)
        End Try
    End Sub

    ' A file that save did not write stops at its first line with a message, and no input changes.
    <Fact>
    Public Sub OpenOfAnotherFileChangesNoInput()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "zen7_other.txt")
        File.WriteAllText(path, "1,2,3" & vbCrLf)
        Dim f As balka = Start()
        Try
            Dim boxes As New List(Of String)
            f.Invoke(Sub()
                         f.Text1(0).Text = "0.22"
                         AnswerFileDialog(Sub() f.mnuOPEN.PerformClick(), path, boxes)
                     End Sub)
            Assert.Equal({"Открытие файла"}, boxes)
            Assert.Equal("0.22", Read(f, Function() f.Text1(0).Text))
        Finally
            Close(f)
        End Try
    End Sub

    ' The start of "App.exe wall" reads 1.rms (a header, then five meshes), writes 1.rmo and a report per
    ' mesh, and ends. Mesh S1: M = 300000 kg*cm on b = 100 cm, h0 = 30 - 4 = 26 cm, Rb = 148, Rs = 3550
    ' kg/cm2 gives am = 0.030 and As = (1 - Sqrt(1 - 2 am)) Rb b h0 / Rs = 3.301 cm2. Mesh S3 has no moment
    ' and is written as "none".
    <Fact>
    Public Sub WallRunFromTheCommandLineWritesItsResults()
        Dim mesh = Function(m As String) """1.15"",""0.8"",""" & m & """,""5000"",""3550 (A400)"",""4"",""148"",""10.7"",""0.3"",""1"",""0"",""200"",""6"",""0"","
        File.WriteAllText(IO.Path.Combine(Folder, "1.rms"), """1"",""6"",""0"",""1"",""0.4"",""0.3"",""1.15"",#FALSE#,#FALSE#,""306000"",""4100 (A400)"",""188"",""15.8"",0," &
                          mesh("300000") & mesh("200000") & mesh("0") & mesh("100000") & mesh("50000"))
        File.Delete(IO.Path.Combine(Folder, "1.rmo"))
        File.Delete(IO.Path.Combine(Folder, "sys$$$s1.rrr"))
        Run(New ProcessStartInfo("mono", """" & IO.Path.Combine(Folder, "App.exe") & """ wall") With {.UseShellExecute = False})
        Dim rmo As String() = File.ReadAllLines(IO.Path.Combine(Folder, "1.rmo"))
        Assert.Contains(""" 3.301""", rmo)
        Assert.Single(rmo, Function(l) l = """none""")
        Assert.True(File.Exists(IO.Path.Combine(Folder, "sys$$$s1.rrr")))
    End Sub

    ' "App.exe svaya" and the companion's message (Main below sends it, as the program's host with that
    ' command line): 1.rms holds the header (N = 50 t, reports asked for), a pedestal section for Mx (h x b
    ' = 0.6 x 0.4 m, Mx = 1000000 kg*cm), the same for My (0.4 x 0.6 m, My = 1000000 kg*cm), cover 5 cm,
    ' Rb 148, A400, and four slab faces left out ("plus", "minus"). The design gives 2 bars of 12 mm across
    ' Mx and 3 across My; the second direction checks the section with both by the deformation model: bars
    ' at (+-250, +-150) and (0, +-150) mm, N 50 t, Mx = My = 10 t*m, K(M) = 0.951. Its record gets
    ' b_rezult_obrovik and, with N >= 0, b_rezult_obrovik1 and ndmax_sys$$$.rtf; the first gets none.
    ' The second message calculates its top slab face for Mx instead (h 1.2 m, b 1 m, Q 150 t, Q/q 10 m):
    ' C is chosen as 2.4*h0, and the concrete alone does not carry Q.
    <Fact>
    Public Sub SvayaRunChecksThePedestalByTheDeformationModel()
        Dim face = Function(s As String, q As String, l As String) """" & s & """,""1"",""1.2"",""5"",""" & q & """,""" & l & """,""3550 (A400)"",""148"",""10.7"",""1"",""0"",""200"","
        Dim rms = Function(m As String, top As String) """0"",""0"",""0"",""0"",""0"",""0"",1,0,0,0,0,""0"",1,""0"",""6"",""0"",""50000"",""1"",#FALSE#," &
                          """188"",""15.8"",""306000"",""4100 (A400)"",0,0,-1,0,""0.4"",""0.3"",""1.15"",""0"",""2850 (A400)"",1,""0""," &
                          """0.6"",""0.4"",""2"",""5"",""" & m & """,""1"",""1000"",""3550 (A400)"",-1,""148"",""10.7"",""0"",""0"",""0"",""200""," &
                          """0.4"",""0.6"",""2"",""5"",""" & m & """,""1"",""1000"",""148"",""10.7"",""0"",""0"",""0"",""0""," &
                          top & face("minus", "0", "0") & face("plus", "0", "0") & face("minus", "0", "0")
        File.WriteAllText(IO.Path.Combine(Folder, "svaya1.rms"), rms("1000000", face("plus", "0", "0")))
        File.WriteAllText(IO.Path.Combine(Folder, "svaya2.rms"), rms("0", face("1000000", "150000", "10")))
        File.Delete(IO.Path.Combine(Folder, "svaya1.rmo"))
        File.Delete(IO.Path.Combine(Folder, "svaya2.rmo"))
        File.Delete(IO.Path.Combine(Folder, "ndmax_sys$$$.rtf"))
        Run(New ProcessStartInfo("mono", """" & IO.Path.Combine(Folder, "ZENMETRO.Tests.exe") & """ svaya") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim rmo As String() = File.ReadAllLines(IO.Path.Combine(Folder, "svaya1.rmo"))
        Assert.Equal({"#FALSE#,#FALSE#,#FALSE#", "#TRUE#,#TRUE#,#FALSE#"}, rmo.Where(Function(l) l.StartsWith("#")))
        Assert.Equal({"12,2", "12,3"}, rmo.Where(Function(l) l.StartsWith("12,")))
        ' Mono's RichTextBox writes the report's Cyrillic letters as codes; its figures stand as they are.
        Dim report As String = File.ReadAllText(IO.Path.Combine(Folder, "ndmax_sys$$$.rtf"))
        Assert.Contains("Mx = 10.0", report)
        Assert.Matches("K\(.+?\) = 0\.951", report)
        ' The same pedestal with no moment, sent next to the same process, is checked by no model.
        Assert.Equal({"#FALSE#,#FALSE#,#FALSE#", "#FALSE#,#FALSE#,#FALSE#"}, File.ReadAllLines(IO.Path.Combine(Folder, "svaya2.rmo")).Where(Function(l) l.StartsWith("#")))
        Assert.Contains("Qmax > 1.5*Rbt*b*h0*h0/C+C*q = 113275.0кг", File.ReadAllText(IO.Path.Combine(Folder, "svaya2.rmo")))
    End Sub

    ' The companion writes "2_" and its fields into the hidden mailbox (Form5.TextBox1); the import runs
    ' only in the interactive program (no command line) with the licence passed, so the test runs this
    ' assembly again as the program's host (Main below) and reads what it prints. Fields: 1 span, L =
    ' 6000 mm (kept as 6.0 m), h = 500 mm, no cantilever, b = 300 mm, rectangle, q = 1000 kg/m of which
    ' half long-term.
    <Fact>
    Public Sub MailboxImportFillsTheScheme()
        Dim output As String = Run(New ProcessStartInfo("mono", """" & IO.Path.Combine(Folder, "ZENMETRO.Tests.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.Contains("scheme 0.5 0.3 6.0 6.0 0.5 0.5", output)
    End Sub

    ' The program run by MailboxImportFillsTheScheme (and, with the command line "svaya", by
    ' SvayaRunChecksThePedestalByTheDeformationModel): the state a passed licence check leaves (Timer10
    ' writes "ok" then), the companion's message, every question answered Yes or OK. With "svaya" it sends
    ' one message for each svaya*.rms in turn, as the companion does: copied to 1.rms, its 1.rmo kept beside it.
    Public Shared Sub Main()
        If Environment.GetEnvironmentVariable("ZENMETRO_TESTS_RUN") = "fire" Then SectionTests.Fire() : Return
        Dim f As balka = Start()
        f.Invoke(Sub()
                     SetLicensedState(f)
                     f.Text28.Text = "ok"
                     Dim answer As New Timer With {.Interval = 200}
                     AddHandler answer.Tick, Sub() AnswerBoxes()
                     answer.Start()
                 End Sub)
        For Each rms As String In If(Command() = "svaya", Directory.GetFiles(Folder, "svaya*.rms").OrderBy(Function(x) x).ToArray(), {""})
            If rms <> "" Then File.Copy(rms, IO.Path.Combine(Folder, "1.rms"), True)
            f.Invoke(Sub() Global.My.MyProject.Forms.Form5.TextBox1.Text = If(rms <> "", "rms", "2_1|6000|500|0|300|0|1000/0.5|"))
            For i As Integer = 1 To 600
                If Read(f, Function() Global.My.MyProject.Forms.Form5.TextBox1.Text) = "123" Then Exit For
                Threading.Thread.Sleep(100)
            Next
            If rms <> "" Then File.Copy(IO.Path.Combine(Folder, "1.rmo"), IO.Path.ChangeExtension(rms, ".rmo"), True)
        Next
        Console.WriteLine(Read(f, Function() String.Join(" ", "scheme", f.Text1(0).Text, f.Text1(1).Text, f.Text1(2).Text, st12(2, 7), f.Text10.Text, f.Text100.Text)))
        Environment.Exit(0)
    End Sub

    ' Runs a program to its end (two minutes at most) and gives what it printed.
    Friend Shared Function Run(si As ProcessStartInfo) As String
        Using p As Process = Process.Start(si)
            Dim output = If(si.RedirectStandardOutput, p.StandardOutput.ReadToEndAsync(), Nothing)
            Dim ended As Boolean = p.WaitForExit(120000)
            If Not ended Then p.Kill()
            Assert.True(ended)
            Return output?.Result
        End Using
    End Function

    Friend Shared Sub AnswerBoxes()
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            box.DialogResult = If(box.Controls.OfType(Of Button)().Any(Function(b) b.Text = "Yes"), DialogResult.Yes, DialogResult.OK)
        Next
    End Sub

    ' Runs click, giving Mono's file dialog the path and its button; any other box is noted and closed.
    Private Shared Sub AnswerFileDialog(click As Action, path As String, Optional boxes As List(Of String) = Nothing)
        ' Mono's file dialog opens on the desktop folder and stops on a message where there is none.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                       Dim name = Controls(box).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       If name IsNot Nothing Then
                                           name.Text = path
                                           Controls(box).OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                                       Else
                                           boxes?.Add(box.Text)
                                           box.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
            t.Start()
            click()
        End Using
    End Sub

    Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function
End Class
