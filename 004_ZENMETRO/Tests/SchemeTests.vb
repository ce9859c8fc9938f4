Imports System.Threading
Imports Xunit
Imports ZENMETRO

' The beam scheme (scheme mode of Command7): spans, loads, diagrams and the design span by span.
' The test host has a command line, so the span lengths that Text1_TextChanged keeps only for an
' interactive user are put into st12 as the user's entry would leave them.
Public Class SchemeTests
    ' Two spans of 6 m under a uniform long-term load of 1 t/m, entered span by span.
    Friend Shared Sub TwoSpanBeam(f As balka)
        f.Command7.PerformClick()      ' forces mode
        f.Command1.PerformClick()      ' given forces
        f.Command7.PerformClick()      ' scheme mode
        st12(2, 7) = "6"
        f.Combo6.SelectedIndex = 1     ' two spans: span 2 takes the length of span 1
        f.Option7(7).Checked = True
        f.Text10.Text = "1"
        f.Option7(8).Checked = True
        f.Text10.Text = "1"
    End Sub

    <Fact>
    Public Sub TwoSpanBeamUnderUniformLoadHasContinuousBeamMoments()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub() TwoSpanBeam(f))
            ' M at the middle support = -q L^2 / 8 = -4.5 tm; the largest span moment is
            ' 9 q L^2 / 128 = 2.53 tm; the end shears are 3 q L / 8 = 2.25 t and 5 q L / 8 = 3.75 t.
            Assert.Equal(-4.5, qrmmaxi(7, 1), 2)
            Assert.InRange(qrmmaxi(7, 3), 2.5, 2.56)
            Assert.InRange(qrmmaxi(8, 3), 2.5, 2.56)
            Assert.Equal(2.25, qrmaxi(7, 1), 2)
            Assert.Equal(3.75, qrmaxi(8, 1), 2)
            ' Spans of 4 and 6 m and a 2 m cantilever at the right end, all under 1 t/m: the
            ' cantilever moment of -2 tm enters the equation of the middle support with the 6 m span
            ' beside it, 2 M (4 + 6) - 2 * 6 = -(4^3 + 6^3) / 4, so M = -2.9 tm.
            f.Invoke(Sub()
                         st12(2, 7) = "4" : st12(2, 12) = "2"
                         f.Option7(12).Checked = True
                         f.Text10.Text = "1"
                     End Sub)
            Assert.Equal(-2.9, qrmmaxi(7, 1), 2)
        Finally
            st12(2, 12) = "0"      ' st12 outlives the form: the next tests have no cantilever
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub RaschProletDesignsEverySpanAndKeepsItsResults()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         ' a = 6 cm to the bottom bars, as the user's entry leaves it in every span (st14(37)).
                         f.Text1(20).Text = "6"
                         For i As Integer = 6 To 12 : st14(37, i) = "6" : Next
                         TwoSpanBeam(f)
                         SetLicensedState(f)
                         f.rasch_prolet.PerformClick()
                     End Sub)
            ' Each span is designed for its support moment of 4.5 tm and its span moment; the
            ' utilisation of the bending design is kept per span in st14(22) as "text^colour".
            For Each i As Integer In {7, 8}
                Dim m As String = Split(st14(22, i), "^")(0)
                Assert.EndsWith(":0.94", m)
            Next
            Assert.EndsWith(":0.94", Read(f, Function() f.Text8(0).Text))
            ' Q at h0 from the end support of span 1: 2.25 - 0.24 = 2.01 t to the bottom bars (qrmaxv1)
            ' and 2.25 - 0.26 = 1.99 t to the top bars (qrmaxn1); span 2, designed last, checks its strip
            ' for 3.75 - 0.24 = 3.51 t from the middle support.
            Assert.Equal(2.01, qrmaxi(7, 5), 2)
            Assert.Equal(1.99, qrmaxi(7, 6), 2)
            Assert.Contains("не менее h0 от опоры, кг -  3510", Read(f, Function() f.Text5.Text))
            ' One span of 3 m under 20 t/m, h 0.5 m, b 0.4 m, a 3 and a' 7 cm: the shear at h - a' = 0.43 m
            ' from the right support (qrmaxn2), 30 - 20 * 0.43 = 21.4 t, is above the 20.6 t at h - a, and the
            ' section is checked for it.
            f.Invoke(Sub()
                         st12(2, 7) = "3"
                         f.Combo6.SelectedIndex = 0
                         f.Text1(0).Text = "0.5" : f.Text1(1).Text = "0.4" : f.Text1(20).Text = "3" : f.Text1(25).Text = "7"
                         f.Text10.Text = "20"
                         f.rasch_prolet.PerformClick()
                     End Sub)
            Assert.Contains("не менее h0 от опоры, кг -  21400", Read(f, Function() f.Text5.Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub SpanMomentAboveTheSupportMomentIsCheckedOnTheBottomBars()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         TwoSpanBeam(f)
                         f.Text10.Text = "0.1"     ' span 2, chosen last, carries 0.1 t/m
                         SetLicensedState(f)
                         f.rasch_prolet.PerformClick()
                     End Sub)
            ' M at the middle support = -(1 + 0.1) 6^2 / 16 = -2.48 tm; the span moment of span 1,
            ' 3.35 tm, is the larger, so its final check runs on the bottom bars as they lie.
            Assert.InRange(qrmmaxi(7, 3), 3.3, 3.4)
            Assert.EndsWith(":0.90", Split(st14(22, 7), "^")(0))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub ShearOfAPartLoadIsReportedAtItsSupport()
        Dim f As balka = Start()
        Try
            f.Invoke(Sub()
                         f.Command7.PerformClick()
                         f.Command1.PerformClick()
                         f.Command7.PerformClick()
                         st12(2, 7) = "6"
                         f.Text1(2).Text = "6"
                         ' 5 t/m from 0.3 m over 5 m of the span, on the 0.3 x 0.2 m section.
                         f.MS6.Rows = 3
                         f.MS6.Row = 1
                         f.MS6.Col = 1 : f.MS6.Text = "5"
                         f.MS6.Col = 2 : f.MS6.Text = "0.3"
                         f.MS6.Col = 3 : f.MS6.Text = "5"
                         f.MS6.Col = 4 : f.MS6.Text = "0"
                         SetLicensedState(f)
                         f.rasch_prolet.PerformClick()
                     End Sub)
            ' The load begins 0.3 m from the left support and ends 0.7 m from the right one, so the
            ' stirrups are set by its pass at the left support, and the report names that support.
            Assert.Contains("на распределенную нагрузку q 1 опора слева", Read(f, Function() f.Text5.Text))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub PointForceBeyondTheSpanIsMarkedAndReported()
        Dim f As balka = Start()
        Dim title As String = ""
        ' The message box is modal: it is read and closed from this thread.
        Dim answer As New Thread(Sub()
                                     For i As Integer = 1 To 300
                                         Thread.Sleep(100)
                                         Dim box As Form = Read(f, Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal))
                                         If box IsNot Nothing Then
                                             title = Read(box, Function() box.Text)
                                             box.Invoke(Sub() box.Close())
                                             Exit For
                                         End If
                                     Next
                                 End Sub)
        Try
            f.Invoke(Sub()
                         f.Command7.PerformClick()
                         f.Command1.PerformClick()
                         f.Command7.PerformClick()
                         f.Text1(2).Text = "6"
                         ' A force of 2 t at 7 m on a span of 6 m.
                         f.MS1.Rows = 3
                         f.MS1.Row = 1
                         f.MS1.Col = 1 : f.MS1.Text = "2"
                         f.MS1.Col = 2 : f.MS1.Text = "7"
                         f.MS1.Col = 3 : f.MS1.Text = "0"
                     End Sub)
            answer.Start()
            f.Invoke(Sub() f._Toolbar3_Button5.PerformClick())   ' fixed right end: the scheme is checked again
            answer.Join()
            Assert.Equal("Нагрузки", title)
            Assert.Equal(System.Drawing.Color.Red, Read(f, Function()
                                                f.MS1.Row = 1 : f.MS1.Col = 2
                                                Return f.MS1.CellBackColor
                                            End Function))
        Finally
            Close(f)
        End Try
    End Sub
End Class
