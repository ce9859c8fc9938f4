Imports System.Reflection
Imports Xunit
Imports ZENMETRO

' Ui.MainForm (obrovik), opened with balka's "НДМ" button. balka's materials are used: Rb 148,
' Rs = Rsc 3550 kg/cm2, Es 2000000 kg/cm2 (less_).
Public Class ObrovikTests
    Private Shared Function Open(f As balka) As Ui.MainForm
        Return Read(f, Function()
                           SetLicensedState(f)
                           f._Command9_1.PerformClick()
                           Return Global.My.MyProject.Forms.MainForm
                       End Function)
    End Function

    ' Fills the form as balka's obrovik_sv does (shape button, sizes in mm, N in t, Mx and My in t*m,
    ' one grid row per bar: x, y from the centre, diameter, Rs, Rsc, Es,ult), then writes "s" into
    ' Text10 and returns what the form writes back.
    Private Shared Function Handshake(f As balka, m As Ui.MainForm, shape As Integer, sizes As String(), n As String, mx As String, my As String, bars As Integer(,)) As String
        Return Read(f, Function()
                           CType(m.Toolbar1.Items(shape), ToolStripButton).Checked = True
                           If shape = 1 Then
                               m.ResultBoxOne.Text = sizes(0) : m.ResultBoxTwo.Text = sizes(1)
                           Else
                               m.Text5(4).Text = sizes(0) : m.Text5(5).Text = sizes(1)
                           End If
                           m.ResultBoxThree.Text = n : m.Text1.Text = mx : m.Text2.Text = my
                           m.FlexGridOne.Rows = 1
                           m.FlexGridOne.Rows = bars.GetLength(0) + 2
                           For i As Integer = 1 To bars.GetLength(0)
                               m.FlexGridOne.Row = i
                               For c As Integer = 1 To 3
                                   m.FlexGridOne.Col = c : m.FlexGridOne.Text = CStr(bars(i - 1, c - 1))
                               Next
                               m.FlexGridOne.Col = 5 : m.FlexGridOne.Text = CStr(Val(f.Combo2.Text))
                               m.FlexGridOne.Col = 6 : m.FlexGridOne.Text = CStr(Val(f.Combo3.Text))
                               m.FlexGridOne.Col = 7 : m.FlexGridOne.Text = "0.025"
                           Next
                           m.Text10.Text = "s"
                           Return m.Text10.Text
                       End Function)
    End Function

    <Fact>
    Public Sub HandshakeGivesKnAndKmOfRectangleAndRing()
        Dim f As balka = Start()
        Try
            Dim m As Ui.MainForm = Open(f)
            ' Rectangle 300 x 600 with 4 bars of 20 mm, N 50 t, Mx 8 t*m, with the report (balka's
            ' ib_otchet). Nmax without M = (180000 - 1257) mm2 * 1480 t/m2 + 1257 mm2 * 35500 t/m2
            ' = 309.15 t, so K(N) = 50 / 309.15 = 0.162; the capacity about the 300 mm side is
            ' 10.93 t*m, so K(M) = 8 / 10.93 = 0.732.
            ' The test host runs a shadow copy of App.exe; the pictures that the report pastes are
            ' in the test's own folder.
            sdir_ = AppDomain.CurrentDomain.BaseDirectory & IO.Path.DirectorySeparatorChar
            f.Invoke(Sub() m.OptionCheckThree.Checked = True)
            Assert.Equal("0.162 0.732", Handshake(f, m, 1, {"600", "300"}, "50", "8", "0", New Integer(,) {{-110, -260, 20}, {110, -260, 20}, {-110, 260, 20}, {110, 260, 20}}))
            Assert.Equal("МАХ допустимый момент Мх = 10.9271", Read(f, Function() m.Label14.Text))
            Assert.Contains("Коэффициент использования K(М) = 0.732", Read(f, Function() Global.My.MyProject.Forms.Form3.R1.Text))
            ' Ring D 600, d 300 with 4 bars, N 100 t, Mx 10 and My 5 t*m: Nmax without M =
            ' 356.6 t gives K(N) 0.28; the axis angle atan(My / Mx) gives the capacities 22.32 and
            ' 10.90 t*m, so K(M) = (10 + 5) / (22.32 + 10.90) = 0.452.
            f.Invoke(Sub() m.OptionCheckThree.Checked = False)
            Assert.Equal("0.28 0.452", Handshake(f, m, 7, {"600", "300"}, "100", "10", "5", New Integer(,) {{-159, -159, 20}, {159, -159, 20}, {-159, 159, 20}, {159, 159, 20}}))
            Assert.False(Read(f, Function() m.ResultBoxOne.Enabled))
        Finally
            Close(f)
        End Try
    End Sub

    ' The user's click on a cell of the grid (its cells are 64 pixels wide and a line of its font
    ' high) and the keys then typed.
    Private Shared Sub TypeIntoCell(g As AxMSFlexGridLib.AxMSFlexGrid, row As Integer, col As Integer, keys As String)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim h As Integer = g.Font.Height + 4
        GetType(Control).GetMethod("OnMouseDown", flags).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, col * 64 + 32, row * h + h \ 2, 0)})
        For Each k As Char In keys
            GetType(Control).GetMethod("OnKeyPress", flags).Invoke(g, {New KeyPressEventArgs(k)})
        Next
    End Sub

    <Fact>
    Public Sub BarsTypedIntoTheGridAreChecked()
        Dim f As balka = Start()
        Try
            Dim m As Ui.MainForm = Open(f)
            ' Rectangle 500 x 250, N 30 t, 4 bars of 18 mm at x +-85, y +-210, typed cell by cell
            ' (the last diameter first as 19, then Backspace). Typing into the blank last row makes
            ' it a bar, numbered and with balka's Rs and Rsc and Es,ult 0.025, as obrovik_sv writes
            ' it. The Text10 handshake gives these bars K(M) 0.973 for Mx 6 and 1.459 for Mx 9
            ' (capacity 6.167 t*m).
            f.Invoke(Sub()
                         m.ResultBoxOne.Text = "500" : m.ResultBoxTwo.Text = "250" : m.ResultBoxThree.Text = "30"
                         Dim bars As String(,) = {{"-85", "-210", "18"}, {"85", "-210", "18"}, {"-85", "210", "18"}, {"85", "210", "19" & ChrW(8) & "8"}}
                         For i As Integer = 1 To 4
                             For c As Integer = 1 To 3
                                 TypeIntoCell(m.FlexGridOne, i, c, bars(i - 1, c - 1))
                             Next
                         Next
                     End Sub)
            Dim cell As Func(Of Integer, Integer, String) = Function(r, c) Read(f, Function()
                                                                                      m.FlexGridOne.Row = r : m.FlexGridOne.Col = c
                                                                                      Return m.FlexGridOne.Text
                                                                                  End Function)
            Assert.Equal(6, Read(f, Function() m.FlexGridOne.Rows))
            Assert.Equal(" 4", cell(4, 0))
            Assert.Equal("18", cell(4, 3))
            Assert.Equal("3550", cell(4, 6))
            Assert.Equal("0.025", cell(4, 7))
            Assert.Equal("", cell(5, 1))
            Dim k As Func(Of String, String) = Function(mx) Read(f, Function()
                                                                        m.Text1.Text = mx
                                                                        m.Command1.PerformClick()
                                                                        Return m.Text6.Text
                                                                    End Function)
            Assert.Equal("Коэффициент использования M: 0.973", k("6"))
            Assert.Equal("Коэффициент использования M: 1.459", k("9"))
            ' No control that the form shows has its name for a caption.
            Dim named As New List(Of String)
            Dim look As Action(Of Control) = Sub(p)
                                                 For Each c As Control In p.Controls
                                                     If c.Visible And c.Text = c.Name Then named.Add(c.Name)
                                                     look(c)
                                                 Next
                                             End Sub
            f.Invoke(Sub() look(m))
            Assert.Empty(named)
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub CalculateButtonChecksTheClickedShape()
        Dim f As balka = Start()
        Try
            Dim m As Ui.MainForm = Open(f)
            ' The user presses "Кольцевое" and "Расчет" for a ring D 400, d 200 with no bars:
            ' Nmax without M = 94245 mm2 * 1480 t/m2 = 139.48 t, so K(N) = 20 / 139.48 = 0.143.
            Dim kn As String = Read(f, Function()
                                           m._Toolbar1_Button7.PerformClick()
                                           m.Text5(4).Text = "400" : m.Text5(5).Text = "200"
                                           m.ResultBoxThree.Text = "20" : m.Text1.Text = "3"
                                           m.Command1.PerformClick()
                                           Return m.Text8.Text
                                       End Function)
            Assert.Equal("Коэффициент использования N: 0.143", kn)
            Assert.False(Read(f, Function() m._Toolbar1_Button1.Checked))
            Assert.StartsWith("Коэффициент использования M: ", Read(f, Function() m.Text6.Text))
            ' The ring is symmetric: the negative moment gives the same K(M) as the positive one.
            Dim km As String = Read(f, Function() m.Text6.Text)
            Assert.Equal(km, Read(f, Function()
                                         m.Text1.Text = "-3"
                                         m.Command1.PerformClick()
                                         Return m.Text6.Text
                                     End Function))
        Finally
            Close(f)
        End Try
    End Sub

    <Fact>
    Public Sub HandshakeWritesMinusWhenTheCheckFails()
        Dim f As balka = Start()
        Try
            Dim m As Ui.MainForm = Open(f)
            ' In balka's batch run (i_obrovik = 1) an N beyond Nmax without M (88.8 t for 300 x 200
            ' with no bars) ends the check silently with nkfn = -1.
            i_obrovik = 1
            Dim r As String = Handshake(f, m, 1, {"300", "200"}, "100", "2", "0", New Integer(,) {})
            Assert.Contains("-", r)
            Assert.Equal(-1.0, nkfn)
        Finally
            i_obrovik = 0
            Close(f)
        End Try
    End Sub
End Class
