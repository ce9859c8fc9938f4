Imports System.Threading
Imports ZENMETRO

' The program runs through its own start (My.MyApplication.Main) on a thread of its own; the tests
' read and click its forms through Invoke. The test host has a command line, so the program runs in
' its non-interactive mode: no prompts and no lock file.
Friend Module TestProgram
    Friend Function Start() As balka
        ' Module1 lives as long as the test host: each start counts its batch runs afresh, as a new
        ' process does (from the seventh the licence checks run).
        kcom = 0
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

    Friend Function Read(Of T)(f As Form, a As Func(Of T)) As T
        Return CType(f.Invoke(a), T)
    End Function

    ' balka's own closing ends the process (End), so the tests dispose of it instead.
    Friend Sub Close(f As Form)
        f.Invoke(Sub() f.Dispose())
    End Sub

    ' The state that a passed licence check leaves (Timer2, Timer4, Timer8, xxx); call it on balka's thread.
    Friend Sub SetLicensedState(f As balka)
        f.kl.Visible = False
        dsys4 = 4 : dsys44 = 4 : dsys5 = 5 : dsys55 = 5 : dsys6 = 1 : dsys66 = 1 : dsys7 = 4 : dsys77 = 4
        syscheck = "ss" : sys1 = "1" : sys11 = "1" : dsyss = 1 : dsysss = 1 : sys99 = "1" : sys999 = "1"
    End Sub
End Module
