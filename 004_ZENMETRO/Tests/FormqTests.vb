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
