Imports Xunit
Imports ZENMETRO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class BalkaTests
    <Fact>
    Public Sub StartShowsBalkaInDemoMode()
        Dim f As balka = Start()
        Try
            Assert.True(Read(f, Function() f.Visible))
            Assert.Equal("ZENMETRO - Балка", Read(f, Function() f.Text))
            ' The licence check failed: the key menu stays, the status reads "ok!" (demo) and the
            ' count-down has unlocked the input frames.
            Assert.Equal("ok!", Read(f, Function() f.Text28.Text))
            Assert.Equal("Ключ", Read(f, Function() f.kl.Text))
            Assert.True(Read(f, Function() f.Frame1.Enabled))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub CalculateSelectsBottomBarsForGivenMoment()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         SetLicensedState(f)
                         f.Command7.PerformClick()     ' forces mode
                         f.Command1.PerformClick()     ' given M and Q
                         f.Text1(0).Text = "0.3" : f.Text1(1).Text = "0.2" : f.Text1(20).Text = "4"
                         f.Text1(17).Text = "500000" : f.Text1(16).Text = "5000"
                         f.Text1(27).Text = "1000"
                         f.cmdrasch(1).PerformClick()
                     End Sub)
            ' am = M / (Rb b h0^2) and As = (1 - Sqrt(1 - 2 am)) Rb b h0 / Rs give 6.35 cm2 for
            ' M = 500000 kg*cm, Rb = 148, Rs = 3550 kg/cm2, b = 20 cm, h0 = 26 cm. Text3 lists the bar
            ' counts for d = 6, 7, 8, 9, 10, 12, 14, 16, 18 ... mm; the thinner bars do not fit the
            ' width, 18 mm does: 3 bars, As = 7.635 cm2, x = Rs As / (Rb b) = 9.16 cm and
            ' Mult = Rs As (h0 - x / 2) = 580616 kg*cm, so M / Mult = 0.86.
            Dim counts As String() = Read(f, Function() f.Text3.Text).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(3, CInt(counts(8)))
            Assert.EndsWith(":0.86", Read(f, Function() f.Text8(0).Text))
            ' A shear at h0 from the support (Text1(26)) of 25 t is more than the concrete strip between
            ' inclined cracks carries, 0.3 Rb b h0 = 0.3*148*20*26 = 23088 kg (formula 8.55).
            f.Invoke(Sub()
                         f.Text1(16).Text = "27000" : f.Text1(26).Text = "25000"
                         f.cmdrasch(1).PerformClick()
                     End Sub)
            Assert.Equal("Qа:1.08", Read(f, Function() f.Text8(2).Text))
            Assert.Equal(System.Drawing.Color.Red, Read(f, Function() f.Text8(2).BackColor))
        Finally
            Close(f)
        End Try
    End Sub
End Class
