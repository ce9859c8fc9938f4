Imports System.Threading
Imports Xunit
Imports ZENMETRO

' balka's section design from its own controls: forces mode (Command7), given M and Q (Command1),
' with the licensed state set by the test.
Public Class SectionTests
    Private Shared Sub Forces(f As balka, h As String, b As String, m As String, q As String)
        SetLicensedState(f)
        f.Command7.PerformClick()
        f.Command1.PerformClick()
        f.Text1(0).Text = h : f.Text1(1).Text = b : f.Text1(20).Text = "4"
        f.Text1(17).Text = m : f.Text1(16).Text = q : f.Text1(27).Text = "1000"
    End Sub

    Private Shared Function Counts(f As balka) As String()
        Return Read(f, Function() f.Text3.Text).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ' Closes the first message box that the program shows while a click runs and gives its caption.
    Private Shared Function ClickAnswering(f As balka, click As Action) As String
        Dim caption As String = Nothing
        Dim t As New Thread(Sub()
                                For i As Integer = 1 To 100
                                    Thread.Sleep(100)
                                    caption = Read(f, Function()
                                                          Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(o) o.GetType().Name = "MessageBoxForm")
                                                          If box Is Nothing Then Return Nothing
                                                          box.Close()
                                                          Return box.Text
                                                      End Function)
                                    If caption IsNot Nothing Then Exit For
                                Next
                            End Sub)
        t.Start()
        f.Invoke(click)
        t.Join()
        Return caption
    End Function

    <Fact>
    Public Sub TSectionIsDesignedAsAFlangeWideRectangle()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         Forces(f, "0.5", "0.2", "1500000", "10000")
                         ' T with the flange on top (the shape button's picture is not in the test's
                         ' shadow copy of the program folder): b' = 0.6 m, hf = h - Text1(23) = 0.08 m.
                         f._Toolbar4_Button1.Checked = False : f._Toolbar4_Button3.Checked = True
                         f.Text1(15).Text = "0.6" : f.Text1(23).Text = "0.42"
                         f.cmdrasch(1).PerformClick()
                     End Sub)
            ' The flange alone carries Rb bf hf (h0 - hf/2) = 148*60*8*42 > M, so the section is a
            ' rectangle 60 cm wide: am = 0.0798, As = 9.59 cm2, three 22 mm bars (11.40 cm2) fit the
            ' web; x = 4.56 cm lies in the flange and Mult = 3550*11.40*(46 - 2.28) gives M/Mult = 0.85.
            Assert.Equal(3, CInt(Counts(f)(10)))
            Assert.EndsWith(":0.85", Read(f, Function() f.Text8(0).Text))
            ' Shear: the concrete alone is enough, Qb = 0.62.
            Assert.EndsWith(":0.62", Read(f, Function() f.Text8(3).Text))
            ' B10 (Rb = 61.2 kg/cm2) and M = 25 tm: Am = (M - Rb (bf - b) hf (h0 - hf/2)) / (Rb b h0^2) = 0.65
            ' is above Ar = 0.405, so As' = 4.22 cm2 brings it to Ar, and As = (Rb b h0 (1 - sqrt(1 - 2 Ar))
            ' + Rb (bf - b) hf) / Rs + As' = 18.68 cm2: two 36 mm bars, M/Mult = 0.84. The one message is
            ' the warning that their cover is less than their diameter.
            f.Invoke(Sub()
                         f.m(5).PerformClick()
                         f.Text1(17).Text = "2500000"
                     End Sub)
            Assert.Equal("Конструирование", ClickAnswering(f, Sub() f.cmdrasch(1).PerformClick()))
            Assert.Equal(2, CInt(Counts(f)(14)))
            Assert.EndsWith(":0.84", Read(f, Function() f.Text8(0).Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub SelectionFindsTheLowestSectionOfTheGivenWidth()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         Forces(f, "0.5", "0.2", "500000", "5000")
                         f.xxx1.PerformClick()
                     End Sub)
            ' Heights up to 0.5 m at the fixed width 0.2 m: the lowest that carries M (0.16 m, with
            ' compressed bars as Am >= Ar) is kept and calculated again, whose drawing warns that
            ' the cover is thinner than the bars.
            Assert.Equal("Конструирование", ClickAnswering(f, Sub() f.cmdrasch(0).PerformClick()))
            Assert.Equal("0.200", Read(f, Function() f.Text1(1).Text))
            Assert.Equal("0.160", Read(f, Function() f.Text1(0).Text))
            Assert.EndsWith(":0.91", Read(f, Function() f.Text8(0).Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub ReportHoldsTheInputAndTheCalculation()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         Forces(f, "0.3", "0.2", "500000", "5000")
                         f.mnvrprt.PerformClick()
                         f.ere.PerformClick()
                     End Sub)
            Dim r As String = Read(f, Function() Global.My.MyProject.Forms.Form3.R1.Text)
            Assert.StartsWith("Исходные данные:", r)
            Assert.Contains("Бетон В25", r)
            ' Three 18 mm bars of A400 carry M and open a crack of 0.24 mm of 0.3 (ribbed bars, φ1 = 0.5;
            ' the crack part of the report is written only without a command line).
            Assert.Contains("Прочность сечения обеспечена M <= Rs*As*(h0-0.5*X)=580615", r)
            Assert.Contains("Расчет на поперечную силу", r)
            Assert.Equal("Acrc:0.80 (продолж)", Read(f, Function() f.Text23.Text))
            ' Smooth A240 bars (Rs = 2150 kg/cm2, φ1 = 0.8): three 22 mm bars, a crack of 0.21 mm.
            f.Invoke(Sub()
                         f.Combo2.Text = "2150 (A240)"
                         f.cmdrasch(1).PerformClick()
                     End Sub)
            Assert.Equal("Acrc:0.69 (продолж)", Read(f, Function() f.Text23.Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub MissingDistributedLoadIsRefused()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         Forces(f, "0.3", "0.2", "500000", "5000")
                         f.Text1(27).Text = "0"
                     End Sub)
            Assert.Equal("Исходные данные", ClickAnswering(f, Sub() f.cmdrasch(1).PerformClick()))
            Assert.Equal("", Read(f, Function() f.Text3.Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub CracksUnderCompressionReadTheFcrcTable()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         Forces(f, "0.3", "0.2", "500000", "5000")
                         f.Text1(8).Text = "20"
                         f.mnvrprt.PerformClick()
                         f.cmdrasch(1).PerformClick()
                     End Sub)
            ' N = 20 t at e0 = 25 cm: four 14 mm bars a face; e/h0 = 1.38 and As*As1/(b h0) = 0.19
            ' give Фcrc = 0.52 from the table and Gsl = 2031 kg/cm2, a crack of 0.11 mm of 0.3.
            Assert.EndsWith(":0.88", Read(f, Function() f.Text8(4).Text))
            Assert.Equal("Acrc:0.38 (продолж)", Read(f, Function() f.Text23.Text))
        Finally
            Close(f)
        End Try
    End Sub

    ' The deflection is calculated in scheme mode only (Combo1(1) hidden), span by span.
    <Fact>
    Public Sub DeflectionOfASpanInSchemeMode()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         SetLicensedState(f)
                         f.Command7.PerformClick() : f.Command1.PerformClick() : f.Command7.PerformClick()
                         f.Text1(2).Text = "6" : f.Text10.Text = "1"
                         f.mnvrprt.PerformClick()
                         f.mn_progib(0).PerformClick()
                         f.rasch_prolet.PerformClick()
                     End Sub)
            ' A simple beam of 6 m under 1 t/m (M = 4.5 tm) on 0.3 x 0.2 m takes four 14 mm bars, whose
            ' crack is within 0.3 mm: f = 5/48 L^2 (1/r), with the curvature of the cracked section, is
            ' 45.1 mm, above L/200 = 30 mm.
            Assert.Equal("45.1 мм", Read(f, Function() f.Text25.Text))
            Assert.Equal(System.Drawing.Color.Red, Read(f, Function() f.Text25.BackColor))
            ' Two such spans: the cracked middle support takes the long-term Eb1,red of fot50 (0.0028)
            ' for the whole load, long-term, as midspan does. With 0.0015 there f was 17.0 mm.
            f.Invoke(Sub()
                         SchemeTests.TwoSpanBeam(f)
                         f.rasch_prolet.PerformClick()
                     End Sub)
            Assert.Equal("16.4 мм", Read(f, Function() f.Text25.Text))
        Finally
            Close(f)
        End Try
    End Sub

    ' Fire resistance is checked only without a command line: the test runs this assembly again as
    ' the program's host (FilesTests.Main runs Fire below) and reads what it prints.
    <Fact>
    Public Sub FireResistanceOfASlab()
        Dim si As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZENMETRO.Tests.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        si.EnvironmentVariables("ZENMETRO_TESTS_RUN") = "fire"
        Assert.Contains("fire R109/--", FilesTests.Run(si))
    End Sub

    ' A slab 0.15 m thick and 1 m wide under M = 300000 kg*cm, designed by selection: Text29 gives
    ' the rating by loss of bearing capacity, R109 (the second rating needs the check mode).
    Friend Shared Sub Fire()
        Dim f As balka = Start()
        f.Invoke(Sub()
                     SetLicensedState(f)
                     Dim answer As New System.Windows.Forms.Timer With {.Interval = 200}
                     AddHandler answer.Tick, Sub() FilesTests.AnswerBoxes()
                     answer.Start()
                 End Sub)
        ' The demo message of the start is up (modal) until the timer answers it.
        Do While Read(f, Function() Application.OpenForms.Cast(Of Form)().Any(Function(x) x.Modal))
            Thread.Sleep(100)
        Loop
        f.Invoke(Sub()
                     f.Text1(0).Text = "0.15" : f.Text1(1).Text = "1"
                     f.Command4.PerformClick()     ' "Плита"
                     f.mn_progib(1).PerformClick()
                     f.Text1(17).Text = "300000" : f.Text1(27).Text = "1000"
                     f.cmdrasch(1).PerformClick()
                 End Sub)
        Console.WriteLine("fire " & Read(f, Function() f.Text29.Text))
        Environment.Exit(0)
    End Sub

    <Fact>
    Public Sub ConcreteClassSetsStrengthsAndCreep()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub() f.m(8).PerformClick())
            ' B20: Rb 117, Rbt 9.2 kg/cm2; фb,cr 2.8 at 40-75 % humidity (SP 63 table 6.12).
            Assert.Equal("117.00", Read(f, Function() f.Text1(5).Text))
            Assert.Equal("9.20", Read(f, Function() f.Text1(6).Text))
            Assert.StartsWith("2.8 - ", Read(f, Function() f.hthy(0).Text))
            ' The humidity choice is open while deflection is on, which needs the crack calculation.
            f.Invoke(Sub()
                         f.mnvrprt.PerformClick()
                         f.mn_progib(0).PerformClick()
                         f.fot40.PerformClick()
                     End Sub)
            Assert.StartsWith("4.0 - ", Read(f, Function() f.hthy(0).Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub KeyMenuOpensTheKeyEntryAndTheDemoStays()
        Dim f As balka = Start()
        Try
            ' At the forces mode's width the menus wrap onto a second row, where "Ключ" has its place.
            Assert.Equal(ToolStripItemPlacement.Main, Read(f, Function() f.kl.Placement))
            f.Invoke(Sub() f.kl.PerformClick())
            Assert.True(Read(f, Function() f._Frame6_2.Visible))
            Assert.Equal("Ключ (код " & s11sys & ")", Read(f, Function() f._Frame6_2.Text))
            f.Invoke(Sub() f.Command29.PerformClick())
            Assert.False(Read(f, Function() f._Frame6_2.Visible))
            Assert.True(Read(f, Function() f.kl.Visible))
        Finally
            Close(f)
        End Try
    End Sub
End Class
