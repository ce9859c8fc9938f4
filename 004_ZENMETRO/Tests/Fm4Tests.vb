Imports Xunit
Imports ZENMETRO

' Fm4, the slab on three or four sides, opened from balka's "Плиты" menu with the licensed state set
' (the tables in ras loop while the licence check has failed).
Public Class Fm4Tests
    Private Shared Function OpenFm4(f As balka) As Fm4
        f.Invoke(Sub()
                     SetLicensedState(f)
                     f.mnuplt.PerformClick()
                 End Sub)
        Dim m As Fm4 = Read(f, Function() Global.My.MyProject.Forms.Fm4)
        ' A 6000 x 4000 mm slab, all four edges fixed, 1 t/m2 uniform load of which 0.7 is
        ' long-term, no self-weight.
        m.Invoke(Sub()
                     m.Ch2.Checked = False
                     m.__Tb1_0_Button2.PerformClick() : m.__Tb1_1_Button2.PerformClick()
                     m.__Tb1_2_Button2.PerformClick() : m.__Tb1_3_Button2.PerformClick()
                     m.Text3(6).Text = "6000" : m.Text3(8).Text = "4000"
                     m.Text3(9).Text = "1" : m.Text3(12).Text = "0.7"
                 End Sub)
        Return m
    End Function

    Private Shared Function Moments(m As Fm4) As String
        Return Read(m, Function() String.Join(" ", Enumerable.Range(0, 8).Select(Function(i) m.Text3(CShort(i)).Text)))
    End Function

    <Fact>
    Public Sub MomentsFromTheTablesForFiveSchemes()
        Dim f As balka = Start()
        Dim m As Fm4 = Nothing
        Try
            m = OpenFm4(f)
            ' Lx/Ly = 1.5: MXоп = 0.01373 q Lx^2 = 49440, MYоп = 0.03093 q Lx^2 = 111360, MXпр 22320,
            ' MYпр 49920 kg*cm; Q = q Lx Ly / (2 (Lx + Ly)) = 1200 kg. The long-term MXпр is 0.7 of it.
            Assert.Equal("49440 49440 111360 111360 22320 49920 6000 1200", Moments(m))
            Assert.Equal("15624", Read(m, Function() m.text3_13.Text))
            ' Then the left edge is made free (its three buttons are exclusive) and the load is a
            ' triangular 2 t/m2, Tbr1's second side, half of it long-term: y = q Lx Ly / 2 = 24 t and
            ' MXоп2 = 0.0168 y, MYоп = 0.1003 y, MXпр = 0.0012 y, MYпр = 0.053 y, Q = y / (Lx + Ly).
            m.Invoke(Sub()
                         m.__Tb1_0_Button3.PerformClick()
                         m._Tbr1_Button5.PerformClick()
                         m.Text3(9).Text = "0" : m.Text3(10).Text = "2" : m.Text3(11).Text = "0.5"
                     End Sub)
            Assert.False(Read(m, Function() m.__Tb1_0_Button2.Checked))
            Assert.Equal("0 40320 240720 240720 2880 127200 6000 2400", Moments(m))
            Assert.Equal("20160", Read(m, Function() m.text3_16.Text))
            ' Last, the left edge fixed again, the top one free, a uniform 1.2 t/m2 on Lx = 4700, Ly = 4000:
            ' Ly/Lx = 0.851 lies between the table's 0.8 and 0.9, MYпр = (0.0076 + 0.51 (0.0087 - 0.0076))
            ' q Lx^2 = 21635, less than the 22800 of Lx = 5000.
            m.Invoke(Sub()
                         m.__Tb1_0_Button2.PerformClick() : m.__Tb1_1_Button3.PerformClick()
                         m.Text3(10).Text = "0" : m.Text3(9).Text = "1.2" : m.Text3(6).Text = "4700"
                     End Sub)
            Assert.Equal("163012 163012 0 149021 111886 21635 4700 1776", Moments(m))
            ' Then the left edge fixed and the other three hinged, 1 t/m2 on Lx/Ly = 7500 / 4000 = 1.875:
            ' MXоп1 = (0.0407 + 0.0382) / 2 q Lx Ly = 118350. The same with the right edge fixed gives MXоп2.
            m.Invoke(Sub()
                         m.__Tb1_1_Button1.PerformClick() : m.__Tb1_2_Button1.PerformClick() : m.__Tb1_3_Button1.PerformClick()
                         m.Text3(9).Text = "1" : m.Text3(6).Text = "7500"
                     End Sub)
            Assert.Equal("118350", Read(m, Function() m.Text3(0).Text))
            m.Invoke(Sub()
                         m.__Tb1_0_Button1.PerformClick() : m.__Tb1_2_Button2.PerformClick()
                     End Sub)
            Assert.Equal("118350", Read(m, Function() m.Text3(1).Text))
        Finally
            ' Fm4 first: balka stays disabled while Fm4 is open.
            If m IsNot Nothing Then Close(m)
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub DesignOnMxIsHandedBackToBalka()
        Dim f As balka = Start()
        Dim m As Fm4 = Nothing
        Try
            ' The test host runs a shadow copy of App.exe: the section pictures that balka loads from
            ' its folder are in the test's own. Given forces (Command1), as an interactive start
            ' leaves balka on its first activation.
            f.GetType().GetField("shomedir", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, AppDomain.CurrentDomain.BaseDirectory & IO.Path.DirectorySeparatorChar)
            f.Invoke(Sub() f.Command1.PerformClick())
            m = OpenFm4(f)
            m.Invoke(Sub() m.Command1.PerformClick())
            For i As Integer = 1 To 300
                If Read(f, Function() f.cmd2.Visible) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' Fm4 hides and balka designs a 1 m strip on MXоп1 = 49440 and MXпр = 22320 kg*cm, the
            ' long-term share 15624 / 22320 = 0.7: the 300 mm slab needs no bars (Rbt W = 160500).
            Assert.False(Read(m, Function() m.Visible))
            Assert.Equal("Плита", Read(f, Function() f.Command4.Text))
            Assert.Equal("22320", Read(f, Function() f.Text1(17).Text))
            Assert.Equal("0.7", Read(f, Function() f.Text1(28).Text))
            Assert.Equal("Mb:0.31", Read(f, Function() f.Text8(1).Text))
        Finally
            ' Fm4 first: balka stays disabled while Fm4 is open.
            If m IsNot Nothing Then Close(m)
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub LxShorterThanLyIsRefused()
        Dim f As balka = Start()
        Dim m As Fm4 = Nothing
        Try
            m = OpenFm4(f)
            m.Invoke(Sub() m.Text3(8).Text = "7000")
            Assert.Equal("Размер плиты Lx должен быть не меньше размера Ly !", Read(m, Function() m.Label9.Text))
            Assert.Equal("0 0 0 0 0 0 6000 0", Moments(m))
        Finally
            ' Fm4 first: balka stays disabled while Fm4 is open.
            If m IsNot Nothing Then Close(m)
            Close(f)
        End Try
    End Sub
End Class
