Imports Xunit
Imports ZENMETRO

' formq (inclined sections under moment) as balka opens it with Command9(9), and its grids that keep
' each span's loads for balka. My.Forms keeps a default instance a thread, so formq is reached on
' balka's thread.
Public Class FormqTests
    Private Shared Function Q() As formq
        Return Global.My.MyProject.Forms.formq
    End Function

    ' Closing formq only hides it and gives balka back, which can then close.
    Private Shared Sub CloseBoth(f As balka)
        f.Invoke(Sub() Q().Close())
        Close(f)
    End Sub

    <Fact>
    Public Sub Command2TakesH0FromBalkasSectionOfTheChosenSpan()
        Dim f As balka = Start()
        Try
            ' Per-span heights 0.5 m and 0.4 m (spans 1 and 2), a = 4 cm on balka.
            f.Invoke(Sub()
                         st12(0, 7) = "0.5" : st12(0, 8) = "0.4"
                         f.Command9(9).PerformClick()
                         Q().Option7(8).Checked = True
                         Q().Command2.PerformClick()
                     End Sub)
            Assert.Equal("360", Read(f, Function() Q().Text4.Text))
            f.Invoke(Sub()
                         Q().Option7(7).Checked = True
                         Q().Command2.PerformClick()
                     End Sub)
            Assert.Equal("460", Read(f, Function() Q().Text4.Text))
        Finally
            CloseBoth(f)
        End Try
    End Sub

    <Fact>
    Public Sub Check3AndCheck5SetX1AndC()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         f.Command9(9).PerformClick()
                         Q().Text9.Text = "6000" : Q().Text4.Text = "460"
                         Q().Check3.CheckState = CheckState.Unchecked : Q().Check5.CheckState = CheckState.Unchecked
                     End Sub)
            ' Unticked, the fields show for the user's X1 and C.
            Assert.True(Read(f, Function() Q().Text15.Visible AndAlso Q().Text16.Visible))
            f.Invoke(Sub()
                         Q().Check3.CheckState = CheckState.Checked : Q().Check5.CheckState = CheckState.Checked
                     End Sub)
            Assert.False(Read(f, Function() Q().Text15.Visible OrElse Q().Text16.Visible))
            Assert.Equal("2000", Read(f, Function() Q().Text15.Text))
            Assert.Equal("920", Read(f, Function() Q().Text16.Text))
        Finally
            CloseBoth(f)
        End Try
    End Sub

    <Fact>
    Public Sub CommaInALoadFieldBecomesAPoint()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         f.Command9(9).PerformClick()
                         Q().Text12.Text = "1,5"
                     End Sub)
            Assert.Equal("1.5", Read(f, Function() Q().Text12.Text))
        Finally
            CloseBoth(f)
        End Try
    End Sub

    <Fact>
    Public Sub Command5ChecksTheInclinedSectionUnderMomentAndReportsIt()
        Dim f As balka = Start()
        Try
            ' balka's steels as they start: Rs 3550 (A400), Rsw 1750, Rbt 10.7 kg/cm2. L 300 mm and
            ' h0 460 mm give X1 = 10 cm and C = 92 cm; two 16 mm bars (4.022 cm2) end 250 mm from
            ' the section, two 8 mm stirrups (1.006 cm2) every 150 mm.
            f.Invoke(Sub()
                         SetLicensedState(f)
                         f.Command9(9).PerformClick()
                         Q().Text9.Text = "300" : Q().Text7.Text = "250" : Q().Text4.Text = "460"
                         Q().Text1.Text = "2" : Q().Combo1.Text = "16"
                         Q().Text3.Text = "150" : Q().Text5.Text = "2" : Q().Combo3.SelectedIndex = 2
                         Q().Text2.Text = "10" : Q().Text10.Text = "2" : Q().Text13.Text = "1"
                         Q().Check4.CheckState = CheckState.Checked
                         Q().Command5.PerformClick()
                     End Sub)
            ' M = 10000*102 - 30*102^2/2 = 863940; lan = 3550*1.6/(4*2.5*10.7) = 53.08 cm > 25 cm, so
            ' Ns = 3550*4.022*25/53.08 = 6724.3 and Ms = 6724.3*41.4 = 278385; qsw = 117.37 kg/cm and
            ' Msw = 0.5*117.37*92^2 = 496696: M/(Ms+Msw) = 1.11.
            Assert.Equal("1.11", Read(f, Function() Q().Text8(1).Text))
            Assert.Equal(&HFF, Read(f, Function() System.Drawing.ColorTranslator.ToOle(Q().Text8(1).BackColor)))
            Dim r As String = Read(f, Function() Global.My.MyProject.Forms.Form3.R1.Text)
            Assert.StartsWith("Исходные данные:", r)
            Assert.True(r.IndexOf("Схема:") < r.IndexOf("Реакция"))
            Assert.Contains("ls < lan: Ns = Rs*As*ls/lan = 6724.3кг", r)
            Assert.Contains("Проверка не выполняется. Прочность сечения не обеспечена", r)
            Assert.True(Read(f, Function() Global.My.MyProject.Forms.Form3.Visible))
            ' redss marks the heading and leaves the rest of the report in the plain font.
            Assert.Equal(&HC000C0, Read(f, Function()
                                               Dim b As RichTextBox = Global.My.MyProject.Forms.Form3.R1
                                               b.Select(r.IndexOf("<<"), 2)
                                               Return System.Drawing.ColorTranslator.ToOle(b.SelectionColor)
                                           End Function))
            Assert.False(Read(f, Function() Global.My.MyProject.Forms.Form3.R1.Font.Bold))
            ' Bars anchored over 600 mm carry Rs*As = 14278 (Ms = 591113); 1 t at 500 mm lies on the
            ' length and takes 1000*52 off M: 811940 / 1087809 = 0.75.
            f.Invoke(Sub()
                         Q().Text7.Text = "600" : Q().Text12.Text = "1" : Q().Text11.Text = "500"
                         Q().Command5.PerformClick()
                     End Sub)
            Assert.Equal("0.75", Read(f, Function() Q().Text8(1).Text))
            Assert.Equal(&HFF00, Read(f, Function() System.Drawing.ColorTranslator.ToOle(Q().Text8(1).BackColor)))
        Finally
            CloseBoth(f)
        End Try
    End Sub

    <Fact>
    Public Sub SpanLoadsWrittenByBalkaAreReadBackAfterSwitchingSpans()
        Dim f As balka = Start()
        Try
            ' A force of 5 t at 2 m on span 1, as balka's grid editor writes it and hands it to
            ' formq (zapoms1); formq is opened and closed on the way, which only hides it.
            f.Invoke(Sub()
                         f.MS1.Rows = 3 : f.MS1.Row = 1
                         f.MS1.Col = 1 : f.MS1.Text = "5.0"
                         f.MS1.Col = 2 : f.MS1.Text = "2.0"
                         f.zapoms1()
                         f.Command9(9).PerformClick()
                         Q().Close()
                     End Sub)
            Assert.True(Read(f, Function() f.Enabled))
            f.Invoke(Sub() f.Option7(8).Checked = True)
            Assert.Equal(2, Read(f, Function() f.MS1.Rows))
            f.Invoke(Sub() f.Option7(7).Checked = True)
            Assert.Equal(3, Read(f, Function() f.MS1.Rows))
            Assert.Equal("5.0", Read(f, Function()
                                            f.MS1.Row = 1 : f.MS1.Col = 1
                                            Return f.MS1.Text
                                        End Function))
        Finally
            CloseBoth(f)
        End Try
    End Sub
End Class
