Imports System.Threading
Imports Xunit
Imports ZENMETRO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program runs through its own start (My.MyApplication.Main) on a thread of its own; the tests
' read and click balka through Invoke. The test host has a command line, so the program runs in its
' non-interactive mode: no prompts and no lock file.
Public Class BalkaTests
    Private Shared Function Start() As balka
        Dim t As New Thread(Sub() Global.My.MyApplication.Main(New String() {}))
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Dim f As balka = Nothing
        ' Waits for balka and for Timer10's count-down, which ends by unlocking its frames.
        For i As Integer = 1 To 600
            Thread.Sleep(100)
            If f Is Nothing Then f = Application.OpenForms.OfType(Of balka)().FirstOrDefault()
            If f IsNot Nothing AndAlso Read(f, Function() f.Text28.Text <> "") Then Return f
        Next
        Throw New TimeoutException("balka did not start")
    End Function

    Private Shared Function Read(Of T)(f As Form, a As Func(Of T)) As T
        Return CType(f.Invoke(a), T)
    End Function

    Private Shared Sub Close(f As Form)
        f.Invoke(Sub() f.Close())
    End Sub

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
                         ' The state that a passed licence check leaves (Timer2, Timer4, Timer8, xxx).
                         f.kl.Visible = False
                         dsys4 = 4 : dsys44 = 4 : dsys5 = 5 : dsys55 = 5 : dsys6 = 1 : dsys66 = 1 : dsys7 = 4 : dsys77 = 4
                         syscheck = "ss" : sys1 = "1" : sys11 = "1" : dsyss = 1 : dsysss = 1 : sys99 = "1" : sys999 = "1"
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
        Finally
            Close(f)
        End Try
    End Sub
End Class
